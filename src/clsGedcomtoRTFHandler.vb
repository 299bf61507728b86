Imports System.Text.RegularExpressions

Public Class clsGedcomtoRTFHandler

    Dim GedcomtoRTFHandlerTimer As New Stopwatch
    Dim DefaultFont As Font

    ''' <summary>
    ''' Shared rather than per instance, so every instance writes into the control passed to the
    ''' most recently constructed handler. It is both the target of the output and the source of the
    ''' base RTF header.
    ''' </summary>
    Protected Shared CallingObject As RichTextBox

    ''' <summary>
    ''' The control passed as e must be a RichTextBox, because it is assigned to the shared
    ''' RichTextBox field. DefFont supplies the font the control is reset to, the size the header is
    ''' adjusted to, and the base that relative font sizes and &lt;/fs&gt; are measured from.
    ''' </summary>
    Sub New(DefFont As Font, e As Control)
        DefaultFont = DefFont
        CallingObject = e
    End Sub

    Public Sub ConvertGedcomToRichText(ByVal Ged As String)

        ' Restarting here means the 3000 ms limit checked inside ParseGedcom measures the whole
        ' conversion so far, not just the parse.
        GedcomtoRTFHandlerTimer.Restart()

        CallingObject.Clear()

        CallingObject.Font = DefaultFont

        Dim newRTF As String
        Dim headerRTF As String = ""
        Dim positionFocus As Integer = 0
        Dim parsedGedData As New ParseGedcomData

        CallingObject.Clear()
        ' After Clear the control's Rtf is an empty document, so cutting at the last "\par" keeps
        ' only its header. The generated body is appended after that header. Mono writes a space
        ' before that "\par", which TrimEnd drops so the text does not start with one.
        positionFocus = CallingObject.Rtf.LastIndexOf("\par")
        newRTF = (CallingObject.Rtf.Substring(0, positionFocus).TrimEnd & " ")
        ' The header is passed the default font's point size, rounded to a whole number by CInt.
        newRTF = Lanlevo_Sources_Functions.ReplaceFirstRTFFs(newRTF, CInt(DefaultFont.SizeInPoints))

        ' The guard is needed because ParseGedcom's Do loop reads the first character before it
        ' tests the length, so an empty string would fail there.
        If Ged.Length > 0 Then

            ' headerRTF collects the generated RTF body. pgd collects the colours and fonts that
            ' body refers to, so that the tables can be added to the header afterwards.
            ParseGedcom(Ged, headerRTF, parsedGedData)

            ' Install font and colour tables if necessary, either by replacing or adding

            If parsedGedData.ColourTable.Count > 0 Then

                Dim startColoursInRTF As Integer = newRTF.IndexOf("{\colortbl")

                If startColoursInRTF > -1 Then
                    ' The +2 removes the table's closing brace and the character after it as well.
                    Dim endColoursInRTF As Integer = newRTF.IndexOf("}", startColoursInRTF) + 2
                    newRTF = newRTF.Remove(startColoursInRTF, endColoursInRTF - startColoursInRTF)
                End If

                ' The new colour table goes in before the generator group or, if there is none,
                ' before the first carriage return. For example, "{\colortbl
                ' ;\red255\green0\blue0;}" ends up just ahead of "{\*\generator".
                Dim generatorPos As Integer = newRTF.IndexOf("{\*\generator")

                If generatorPos = -1 Then
                    generatorPos = newRTF.IndexOf(vbCr)
                End If

                newRTF = newRTF.Substring(0, generatorPos) & parsedGedData.GetRTFColourTable() & newRTF.Substring(generatorPos)
            End If

            If parsedGedData.FontTable.Count > 0 Then
                ' Font entries are inserted after the control's own first font, so that font stays
                ' \f0 and the added fonts become \f1, \f2 and so on.
                newRTF = parsedGedData.GetFontTable(newRTF)
            End If

        End If

        ' headerRTF is still empty when the input was empty or produced no output. In that case
        ' only the header is kept and the document is closed.
        If headerRTF = "" Then
            ' End the rich-text and paragraph formatting, to be sure. Mono reads that last \par as
            ' one more (empty) line, so there the document is closed without it.
            headerRTF = newRTF.TrimEnd & If(RunningOnMono, "}", "\par }")
        Else
            ' The final brace closes the outer RTF group that was left open when the header was
            ' cut at its last \par.
            headerRTF = newRTF & headerRTF & "}"
        End If

        CallingObject.Rtf = headerRTF

        GedcomtoRTFHandlerTimer.Stop()
    End Sub

    ''' <summary>
    ''' Walks the markup one character at a time. Each command handler leaves pos on the last
    ''' character it consumed, because the loop adds one afterwards. Paragraph settings are carried
    ''' between calls in pgd, and the generated RTF is appended to rtf.
    ''' </summary>
    Private Sub ParseGedcom(ByVal ged As String, ByRef rtf As String, ByRef pgd As ParseGedcomData)
        Dim commandsToProcess As New List(Of String)
        ' Commands are compared in list order and the first match wins. That is why variants with
        ' a space, such as "<row> ", " | " and " </row>", come before their shorter forms; they
        ' absorb the surrounding spaces.
        commandsToProcess.AddRange(New String() {"<b>", "</b>", "<i>", "</i>", "<u>", "</u>", "<s>", "</s>", "*", ">", "<align=""", "<clr=""", "<hl=""", "</clr>", "</hl>", "<font=""", "</font>", "<fs=""", "</fs>"})
        commandsToProcess.AddRange(New String() {"<table=""", "<row> ", "<row>", " | ", "| ", " |", "|", " </row>", "</row>", "</table>", "<web=""", "<rec="})
        ' A backslash in the markup makes the next character literal, so "\<b>" prints "<b>"
        ' instead of switching on bold.
        Dim InEsc As Boolean = False
        Dim loopIdx As Integer
        Dim strLen As Integer = ged.Length
        loopIdx = 0
        Dim LastProcessedCommand As Boolean = False

        Do
            Dim c As Char = ged.Substring(loopIdx, 1)

            If Not InEsc And c = "\" Then
                InEsc = True
            ElseIf Not InEsc Then

                Dim isCommand As Boolean = False

                For Each thisCommand As String In commandsToProcess
                    ' This bounds check stops Substring reading past the end when a command would
                    ' overrun the input.
                    If loopIdx + thisCommand.Length <= strLen Then
                        If ged.Substring(loopIdx, thisCommand.Length) = thisCommand Then

                            Select Case thisCommand
                                Case "<b>", "</b>", "<i>", "</i>", "<u>", "</u>", "<s>", "</s>", "</clr>", "</hl>", "</font>", "</fs>", _
                                     " | ", "| ", " |", "|", " </row>", "</row>", "</table>"
                                    g2rProcessSimpleCommand(ged, rtf, loopIdx, pgd, thisCommand)
                                Case "*"
                                    g2rProcessBullet(ged, rtf, loopIdx, pgd, thisCommand)
                                Case ">"
                                    g2rProcessIndent(ged, rtf, loopIdx, pgd, thisCommand)
                                Case "<align="""
                                    g2rProcessAlign(ged, rtf, loopIdx, pgd, thisCommand)
                                Case "<clr=""", "<hl="""
                                    g2rProcessColour(ged, rtf, loopIdx, pgd, thisCommand)
                                Case "<font="""
                                    g2rProcessFont(ged, rtf, loopIdx, pgd, thisCommand)
                                Case "<fs="""
                                    g2rProcessFontSize(ged, rtf, loopIdx, pgd, thisCommand)
                                Case "<table="""
                                    g2rProcessTable(ged, rtf, loopIdx, pgd, thisCommand)
                                Case "<row> ", "<row>"
                                    g2rProcessTableRow(ged, rtf, loopIdx, pgd, thisCommand)
                                Case "<web="""
                                    g2rProcessWebLink(ged, rtf, loopIdx, pgd, thisCommand)
                                Case "<rec="
                                    g2rProcessIndividualLink(ged, rtf, loopIdx, pgd, thisCommand)
                            End Select

                            isCommand = True
                            LastProcessedCommand = True
                            Exit For

                        End If
                    End If
                Next

                ' Anything that is not a command is sent to g2rProcessOtherChar, which escapes it
                ' as RTF text.
                If Not isCommand Then
                    If LastProcessedCommand Then
                        LastProcessedCommand = False
                    End If
                    g2rProcessOtherChar(ged, rtf, loopIdx, pgd, c)
                End If

            ElseIf InEsc Then
                ' escaped char processing, just a literal char pass-through
                g2rProcessOtherChar(ged, rtf, loopIdx, pgd, c)
                ' Only the single character after the backslash is literal; escape mode ends here.
                InEsc = False
            End If

            loopIdx += 1

            ' Once 3000 ms have passed since the conversion started, the output built so far is
            ' replaced by this message and parsing stops. The caller then shows the message after
            ' the header.
            If GedcomtoRTFHandlerTimer.ElapsedMilliseconds > 3000 Then
                rtf = "==== Timed out generating rich-text - has auto-text processed a very long loop? Check and correct the code. ===== "
                Exit Sub
            End If

        Loop While loopIdx < strLen

    End Sub

    ''' <summary>
    ''' Escapes hyperlink display text. Characters above 127 become \' followed by the hex value of
    ''' their ANSI code, and braces and backslashes get a backslash in front.
    ''' </summary>
    Private Function RTFStringConvert(ByVal s As String)
        Dim rtn As String = ""

        For Each c As Char In s
            If Asc(c) > 127 Then
                rtn += "\'" & Hex(Asc(c))
            ElseIf c = "{" Or c = "}" Or c = "\" Then
                rtn += "\" & c
            Else
                rtn += c
            End If
        Next
        Return rtn
    End Function

    ''' <summary>
    ''' Accepts &lt;web="target"&gt; or &lt;web="target","display"&gt;. For example,
    ''' &lt;web="a.com","Site"&gt; shows "Site" and links to a.com, with pos left on the closing
    ''' "&gt;".
    ''' </summary>
    Private Sub g2rProcessWebLink(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)

        ' Any pending indent or alignment is written first, so the link opens the paragraph with
        ' its formatting.
        g2rProcessIndentsAlignments(ged, rtf, pos, pgd)

        pos += cmd.Length

        Dim indexOfClosingQuote As Integer = ged.IndexOf("""", pos)

        If Not indexOfClosingQuote = -1 Then
            Dim hyperLinkContent As String = ged.Substring(pos, (indexOfClosingQuote - pos))
            pos = indexOfClosingQuote + 1

            Dim indexOfClosingBrace As Integer = ged.IndexOf(">", pos)
            ' A second quote before the next ">" means display text follows. That text runs up to
            ' the quote-and-brace pair.
            Dim indexOfTextStart As Integer = ged.IndexOf("""", pos)

            Dim hyperLinkDisplayText As String = hyperLinkContent

            If indexOfTextStart > -1 And indexOfTextStart < indexOfClosingBrace Then
                indexOfClosingBrace = ged.IndexOf(""">", pos)
                hyperLinkDisplayText = ged.Substring(indexOfTextStart + 1, (indexOfClosingBrace - (indexOfTextStart + 1)))
                pos = indexOfClosingBrace + 1
            Else
                ' Without display text, the link target itself is shown. If no ">" follows, pos
                ' falls back to the closing quote of the target.
                pos = ged.IndexOf(">", pos)
                If pos = -1 Then pos = indexOfClosingQuote
            End If

            ' When the target and the display text match, the target's first letter has its case
            ' flipped: upper case, or lower case if it was already upper. The field's target
            ' therefore differs from its shown text. Both branches then write the same field.
            If hyperLinkContent = hyperLinkDisplayText Then
                hyperLinkContent = hyperLinkContent.Substring(0, 1).ToUpper & hyperLinkContent.Substring(1)
                If hyperLinkContent = hyperLinkDisplayText Then
                    hyperLinkContent = hyperLinkContent.Substring(0, 1).ToLower & hyperLinkContent.Substring(1)
                End If
                ' \cf1 refers to colour 1 of whichever colour table ends up in the header.
                rtf += "{\field{\*\fldinst{HYPERLINK """ & hyperLinkContent & """}}{\fldrslt{\ul\cf1\cf1\ul " & RTFStringConvert(hyperLinkDisplayText) & "}}}"
            Else
                rtf += "{\field{\*\fldinst{HYPERLINK """ & hyperLinkContent & """}}{\fldrslt{\ul\cf1\cf1\ul " & RTFStringConvert(hyperLinkDisplayText) & "}}}"
            End If

        End If
    End Sub

    ''' <summary>
    ''' Accepts &lt;rec=ID&gt; or &lt;rec=ID,"text",text&gt;. It writes a HYPERLINK field whose
    ''' target is "rec:" followed by the ID, so a click can be told apart from a web link.
    ''' </summary>
    Private Sub g2rProcessIndividualLink(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)

        g2rProcessIndentsAlignments(ged, rtf, pos, pgd)

        pos += cmd.Length

        Dim indexOfComma As Integer = ged.IndexOf(",", pos)

        If Not indexOfComma = -1 Then
            Dim hyperLinkContent As String = ged.Substring(pos, (indexOfComma - pos))
            pos = indexOfComma + 1

            ' The literal ",text> sequence ends the display text. The +6 below moves from its
            ' quote onto the ">", so the main loop then resumes after it.
            Dim endOfLinkText As Integer = ged.IndexOf(""",text>", pos)
            Dim indexOfTextStart As Integer = ged.IndexOf("""", pos)

            Dim hyperLinkDisplayText As String = hyperLinkContent

            If indexOfTextStart > -1 And indexOfTextStart < endOfLinkText Then
                hyperLinkDisplayText = ged.Substring(indexOfTextStart + 1, (endOfLinkText - (indexOfTextStart + 1)))
                pos = endOfLinkText + 6
            Else
                pos = ged.IndexOf(">", pos)
                If pos = -1 Then pos = indexOfComma
            End If

            rtf += "{\field{\*\fldinst{HYPERLINK ""rec:" & hyperLinkContent & """}}{\fldrslt{\ul\cf1\cf1\ul " & RTFStringConvert(hyperLinkDisplayText) & "}}}"

        End If
    End Sub

    ''' <summary>
    ''' Starts an RTF table row using the column widths stored by g2rProcessTable. Nothing is
    ''' written unless a valid &lt;table&gt; is open.
    ''' </summary>
    Private Sub g2rProcessTableRow(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)

        ' pos stops on the last character of the command, which is the trailing space for "<row>
        ' ".
        pos += cmd.Length - 1
        ' Clearing this lets line feeds inside the row produce \par again.
        pgd.TableRowEnd = False
        Dim tableIndent As String = ""
        Dim tableAlign As String = ""

        ' Any pending indent moves the whole row 720 twips to the right, whatever the indent depth
        ' was.
        If pgd.TableIndent > 0 Then
            tableIndent = "\trleft" & 720
        End If

        If pgd.TableAlign <> "" Then
            ' Paragraph alignment codes become row alignment codes. For example, \qc becomes
            ' \trqc.
            tableAlign = pgd.TableAlign.Replace("\q", "\trq")
        End If

        If pgd.InTable Then

            rtf += "\trowd \trgaph108" & tableIndent & tableAlign & "\trpaddl108\trpaddr108\trpaddfl3\trpaddfr3 "
            Dim colxTotal As Integer = 0

            ' \cellx takes each cell's right edge, so the widths are accumulated. Widths 2000 and
            ' 3000 give \cellx2000\cellx5000.
            For Each col As Integer In pgd.TableColumns
                colxTotal += col
                rtf += "\cellx" & colxTotal.ToString
            Next

            rtf += " \intbl "

        End If

    End Sub

    ''' <summary>
    ''' Parses &lt;table="w1|w2|..."&gt;, with widths in twips. Any non-numeric width aborts the
    ''' command before InTable is set, so the following rows are not treated as table rows.
    ''' </summary>
    Private Sub g2rProcessTable(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)

        pos += cmd.Length

        Dim indexOfClosingQuote As Integer = ged.IndexOf("""", pos)

        If Not indexOfClosingQuote = -1 Then
            Dim Cols As String = ged.Substring(pos, (indexOfClosingQuote - pos))
            Dim Columns As String() = Cols.Split("|")
            Dim colNo As Integer

            pgd.TableColumns.Clear()

            For Each c As String In Columns

                If IsNumeric(c.Trim) Then
                    If Int32.TryParse(c, colNo) Then
                        pgd.TableColumns.Add(colNo)
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Next

            ' TableRowEnd starts as True, so the line feed after the <table> tag does not add an
            ' empty paragraph.
            pgd.InTable = True
            pgd.TableRowEnd = True
            ' Indent and alignment that were pending when the table opened belong to the rows, not
            ' to the cell text, so they are moved into the table settings and cleared.
            pgd.TableIndent = pgd.IndentsToApply
            pgd.TableAlign = pgd.AlignToApply
            pgd.IndentsToApply = 0
            pgd.AlignToApply = ""

            pos = ged.IndexOf(">", indexOfClosingQuote)
            If pos = -1 Then pos = indexOfClosingQuote

        End If

    End Sub

    ''' <summary>
    ''' Writes one ordinary character as RTF, escaping or converting it as needed. A \pard that is
    ''' pending after a cell or row end is written first.
    ''' </summary>
    Private Sub g2rProcessOtherChar(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal c As Char)

        g2rProcessIndentsAlignments(ged, rtf, pos, pgd)

        Dim newPardNeeded As Boolean = False

        If pgd.PardToAdd Then
            rtf += "\pard "
            pgd.PardToAdd = False
            newPardNeeded = True
        End If

        ' Carriage returns are dropped and each line feed becomes the paragraph mark, so CRLF and
        ' bare LF line endings give the same output.
        If c = vbCr Then
            ' do nothing - ignore
        ElseIf c = vbLf Then
            ' recreate crlf pairs and add paragraph marks, if not created after a table row end
            If Not pgd.TableRowEnd Then
                rtf += "\par "
            End If
            ' A bullet lasts for one line only. Its paragraph settings are reset at the line end
            ' unless a \pard was already written for this character.
            If pgd.BulletOn Then
                If Not newPardNeeded Then
                    rtf += "\pard "
                End If
                pgd.BulletOn = False
            End If
        ElseIf c = "{" Or c = "}" Or c = "\" Then
            rtf += "\" & c
        ElseIf c = vbTab Then
            rtf += "\tab "
        Else
            If Convert.ToUInt16(c) > 127 Then
                rtf += "\u" & Convert.ToUInt16(c).ToString & "?"
            Else
                rtf += c
            End If

        End If


    End Sub
    ''' <summary>
    ''' Applies a pending indent and/or alignment by starting a new paragraph with those settings.
    ''' For example, after "&gt;&gt;" and &lt;align="c"&gt; this writes "\pard\qc\li1440 ". The
    ''' alignment is always cleared, even when nothing is pending.
    ''' </summary>
    Private Sub g2rProcessIndentsAlignments(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData)
        ' this is the paragraph marker being interpreted
        If pgd.IndentsToApply > 0 Then
            rtf += "\pard" & pgd.AlignToApply & "\li" & pgd.IndentsToApply & " "
            pgd.IndentsToApply = 0
            ' This \pard already starts the paragraph, so a pending plain \pard is dropped.
            pgd.PardToAdd = False
        ElseIf pgd.AlignToApply <> "" Then
            rtf += "\pard" & pgd.AlignToApply & " "
            pgd.PardToAdd = False
        End If

        pgd.AlignToApply = ""
    End Sub

    ''' <summary>
    ''' Accepts only a signed offset from the default size, such as &lt;fs="+2"&gt; or
    ''' &lt;fs="-1"&gt;. With a default size of 10, "+2" gives (2 + 10) * 2 = 24, so \fs24, because
    ''' RTF sizes are in half-points.
    ''' </summary>
    Private Sub g2rProcessFontSize(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pos += cmd.Length

        Dim indexOfClosingQuote As Integer = ged.IndexOf("""", pos)

        If Not indexOfClosingQuote = -1 Then
            Dim fontSize As String = ged.Substring(pos, (indexOfClosingQuote - pos))
            If fontSize.Length >= 2 Then
                Dim plusOrMinus As String = fontSize.Substring(0, 1)
                If Not (plusOrMinus <> "+" And plusOrMinus <> "-") Then
                    Dim fontDir As Integer = 1
                    If plusOrMinus = "-" Then fontDir = -1
                    fontSize = ged.Substring(pos + 1, indexOfClosingQuote - (pos + 1))
                    If IsNumeric(fontSize) Then
                        rtf += "\fs" & CInt((Val(fontSize) * fontDir + DefaultFont.Size) * 2).ToString & " "
                        ' pos is left on the closing ">" only when the size is valid.
                        pos = ged.IndexOf(">", indexOfClosingQuote)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accepts &lt;font="Name"&gt; or &lt;font="Name","family",charset&gt;. For example,
    ''' &lt;font="Arial","swiss",0&gt; produces a font entry with \fswiss\fcharset0. A family given
    ''' as an empty quoted string is allowed, and then falls back to \fnil.
    ''' </summary>
    Private Sub g2rProcessFont(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pos += cmd.Length

        Dim indexOfClosingQuote As Integer = ged.IndexOf("""", pos)

        If Not indexOfClosingQuote = -1 Then
            Dim fontName As String = ged.Substring(pos, (indexOfClosingQuote - pos))
            Dim fontStyle As String = ""
            Dim fontCharSet As String = ""

            pos = indexOfClosingQuote + 1

            indexOfClosingQuote = ged.IndexOf(">", pos)

            If indexOfClosingQuote <> -1 Then

                Dim options As String() = ged.Substring(pos, (indexOfClosingQuote - pos)).Split(",")

                ' Exactly one option, which is empty text, or three options are accepted. With two
                ' or more than three, the command is ignored.
                If Not (options.Length <> 1 And options.Length <> 3) Then

                    If options.Length = 3 Then

                        options(1) = options(1).Trim

                        ' A non-empty family must be quoted and longer than three characters in
                        ' total, so there is at least one letter plus the quotes.
                        If options(1) <> "" And (options(1).Length <= 3 Or (Not options(1).StartsWith("""")) Or (Not options(1).EndsWith(""""))) Then
                            Exit Sub
                        Else
                            If options(1) <> "" Then fontStyle = options(1).Trim.Substring(1, options(1).Trim.Length - 2)
                        End If

                        If Not IsNumeric(options(2)) Then Exit Sub

                        fontCharSet = options(2).Trim

                    End If

                    Dim ftd As New FontTableData(fontName, fontStyle, fontCharSet)

                    ' FontTableData does not override Equals, so IndexOf compares references and a
                    ' newly built entry is not found. Each font command therefore appends an entry
                    ' and writes its 1-based position, which matches the numbering in
                    ' GetFontTable.
                    Dim index = pgd.FontTable.IndexOf(ftd)

                    If index = -1 Then
                        pgd.FontTable.Add(ftd)
                        index = pgd.FontTable.Count
                    End If

                    rtf += "\f" & index.ToString & " "

                    ' pos is left on the closing ">".
                    pos = indexOfClosingQuote

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Inverts a six-digit hex colour, one byte pair at a time, so a colour keeps its contrast on a
    ''' dark background. For example, "FF8000" becomes "007FFF".
    ''' </summary>
    Private Function ConvertColourToDarkVersion(Original As String) As String

        ' invert the RGB values:

        Dim ptr As Integer = 0
        Do
            Dim colIntegerPart As Integer = 255 - Integer.Parse(Original.Substring(ptr * 2, 2), Globalization.NumberStyles.HexNumber)
            Original = Original.Remove(ptr * 2, 2)
            Original = Original.Insert(ptr * 2, colIntegerPart.ToString("X2"))
            ptr += 1
        Loop While ptr <= 2

        Return Original

    End Function

    ''' <summary>
    ''' Handles &lt;clr="RRGGBB"&gt; for text colour and &lt;hl="RRGGBB"&gt; for highlight. It needs
    ''' at least eight characters after the command, enough for the six digits, the quote, the
    ''' "&gt;" and one more.
    ''' </summary>
    Private Sub g2rProcessColour(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pos += cmd.Length
        If pos + 8 <= ged.Length - 1 Then
            Dim col As String = ged.Substring(pos, 6)
            If Regex.IsMatch(col, "^[0-9a-fA-F]+$") Then
                ' In dark mode the colour is inverted before it is stored, so the colour table
                ' holds the displayed shade.
                If AncestralSourcesGlobals.ColourSchemeCurrent IsNot Nothing AndAlso AncestralSourcesGlobals.ColourSchemeCurrent.RichTextDarkMode Then
                    col = ConvertColourToDarkVersion(col)
                End If
                Dim Ctd As New ColourTableData(Int32.Parse(col.Substring(0, 2), Globalization.NumberStyles.HexNumber), Int32.Parse(col.Substring(2, 2), Globalization.NumberStyles.HexNumber), Int32.Parse(col.Substring(4, 2), Globalization.NumberStyles.HexNumber))
                ' ColourTableData does not override Equals, so Contains compares references and
                ' each colour command adds its own entry, even when the colour repeats.
                If Not pgd.ColourTable.Contains(Ctd) Then pgd.ColourTable.Add(Ctd)
                Select Case cmd
                    Case "<clr="""
                        rtf += "\cf"
                    Case "<hl="""
                        rtf += "\highlight"
                End Select
                ' Index 0 of the RTF colour table is the empty auto entry written by
                ' GetRTFColourTable, so list positions are shifted up by one.
                rtf += (pgd.ColourTable.IndexOf(Ctd) + 1).ToString & " "
                ' Skips the six digits and the quote, leaving pos on ">".
                pos += 7
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records the alignment from &lt;align="x"&gt;, where x is l, r, c or j. The code is only
    ''' written when the next content calls g2rProcessIndentsAlignments. An unknown letter leaves
    ''' the previous pending alignment unchanged.
    ''' </summary>
    Private Sub g2rProcessAlign(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pos += cmd.Length
        Dim alignmentPlusOffset As String = ged.Substring(pos, 1)
        Select Case alignmentPlusOffset
            Case "l"
                pgd.AlignToApply = "\ql"
            Case "r"
                pgd.AlignToApply = "\qr"
            Case "c"
                pgd.AlignToApply = "\qc"
            Case "j"
                pgd.AlignToApply = "\qj"
        End Select
        ' Skips the letter and the closing quote, leaving pos on ">".
        pos += 2
    End Sub

    ''' <summary>
    ''' Each consecutive "&gt;" adds 720 twips (half an inch) of left indent, so "&gt;&gt;" gives
    ''' 1440. The indent is applied later, by the next character or bullet.
    ''' </summary>
    Private Sub g2rProcessIndent(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pgd.IndentsToApply = 0
        Do
            pos += 1
            pgd.IndentsToApply += 720
        Loop While pos < ged.Length AndAlso ged.Substring(pos, 1) = ">"
        ' The loop stopped on the first character that is not ">", so pos steps back one to leave
        ' that character for the main loop.
        pos -= 1
    End Sub

    ''' <summary>
    ''' A "*" starts a bulleted paragraph. Its indent is 360 twips plus any pending "&gt;" indent,
    ''' so "&gt;*" gives 1080.
    ''' </summary>
    Private Sub g2rProcessBullet(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        Dim indents As Integer = 360 + pgd.IndentsToApply
        pgd.IndentsToApply = 0
        rtf += "\pard{\*\pn\pnlvlblt}\li" & indents & pgd.AlignToApply & " "
        pgd.BulletOn = True
        pgd.AlignToApply = ""
        pgd.PardToAdd = False
    End Sub

    ''' <summary>
    ''' Resets paragraph state after a cell or row end. PardToAdd makes the next text character
    ''' start a fresh paragraph inside the new cell.
    ''' </summary>
    Private Sub ClearParagraphSettings(ByRef pgd As ParseGedcomData)
        pgd.IndentsToApply = 0
        pgd.AlignToApply = ""
        pgd.BulletOn = False
        pgd.PardToAdd = True
    End Sub

    ''' <summary>
    ''' Turns the one-to-one markup commands and table terminators into RTF control words.
    ''' </summary>
    Private Sub g2rProcessSimpleCommand(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        Select Case cmd
            Case "<b>"
                rtf += "\b "
            Case "</b>"
                rtf += "\b0 "
            Case "<i>"
                rtf += "\i "
            Case "</i>"
                rtf += "\i0 "
            Case "<u>"
                rtf += "\ul "
            Case "</u>"
                rtf += "\ulnone "
            Case "<s>"
                rtf += "\strike "
            Case "</s>"
                rtf += "\strike0 "
            Case "</clr>"
                rtf += "\cf0 "
            Case "</hl>"
                rtf += "\highlight0 "
            Case "</font>"
                rtf += "\f0 "
            Case "</fs>"
                ' The default size is doubled because RTF font sizes are in half-points.
                rtf += "\fs" & CInt(DefaultFont.Size * 2).ToString & " "
            Case " | ", "| ", " |", "|" ' one or more cell markers
                ' Add a paragraph breaker (unless in a non-par opencell state)
                If pgd.PardToAdd Then
                    rtf += "\pard "
                    pgd.PardToAdd = False
                End If
                ' Each cell marker closes the current cell, so a row with N cells uses N-1 markers
                ' plus </row>.
                rtf += "\cell "
                ClearParagraphSettings(pgd)
            Case " </row>", "</row>"
                ' Add a paragraph breaker (unless in a non-par opencell state)
                If pgd.PardToAdd Then
                    rtf += "\pard "
                    pgd.PardToAdd = False
                End If
                ' \cell\row closes the last cell and ends the row together.
                rtf += "\cell\row "
                ' This flag stops the line feed after </row> from adding a \par between rows.
                pgd.TableRowEnd = True
                ClearParagraphSettings(pgd)
            Case "</table>"
                pgd.InTable = False
                ClearParagraphSettings(pgd)
                rtf += "\pard "
                pgd.TableRowEnd = False
                ' A CRLF directly after </table> is skipped, so it does not add an empty paragraph
                ' below the table.
                If pos + cmd.Length + 1 < ged.Length Then
                    If ged.Substring(pos + cmd.Length, 2) = vbCrLf Then pos += 2
                End If
        End Select

        ' Leaves pos on the command's last character; the main loop's increment then moves past
        ' it.
        pos += cmd.Length - 1

    End Sub

    ''' <summary>
    ''' Holds one RGB colour entry. RTFTableFormat gives, for example, "\red255\green0\blue0;".
    ''' </summary>
    Private Class ColourTableData

        Sub New(r As Integer, g As Integer, b As Integer)
            Red = r
            Green = g
            Blue = b
        End Sub

        ''' <summary>
        ''' Each entry ends with ";", as RTF colour table entries require.
        ''' </summary>
        Public ReadOnly Property RTFTableFormat As String
            Get
                Return "\red" & Red.ToString & "\green" & Green.ToString & "\blue" & Blue.ToString & ";"
            End Get
        End Property

        Public Red, Green, Blue As Integer

    End Class

    ''' <summary>
    ''' Holds one font table entry. GetFontTable writes the opening "{\fN" and RTFTableFormat
    ''' completes it, giving for example "{\f1\fswiss\fcharset0 Arial;}".
    ''' </summary>
    Private Class FontTableData

        Sub New(n As String, s As String, c As String)
            Name = n
            Style = s
            CharSet = c
        End Sub

        ''' <summary>
        ''' The RTF font families listed here are passed through; any other family, including an
        ''' empty one, becomes \fnil.
        ''' </summary>
        Private ReadOnly Property rtfStyle()
            Get
                Select Case Style
                    Case "nil", "roman", "swiss", "modern", "script", "decor", "tech", "bidi"
                        Return "\f" & Style
                    Case Else
                        Return "\fnil"
                End Select
            End Get
        End Property

        Private ReadOnly Property rtfCharset()
            Get
                If CharSet = "" Then
                    Return ""
                Else
                    Return "\fcharset" & CharSet
                End If
            End Get
        End Property

        Public ReadOnly Property RTFTableFormat As String
            Get
                Return rtfStyle & rtfCharset & " " & Name & ";}"
            End Get
        End Property

        Public Name, Style, CharSet As String

    End Class

    ''' <summary>
    ''' Shared parse state. Pending paragraph settings are written out lazily by the next content,
    ''' and the table state plus the colour and font lists build up during one conversion.
    ''' </summary>
    Private Class ParseGedcomData

        Sub New()
            BulletOn = False
            IndentsToApply = 0
            AlignToApply = ""
            InTable = False
            PardToAdd = False
            TableColumns = New List(Of Integer)
            TableIndent = 0
            TableAlign = ""
            ColourTable = New List(Of ColourTableData)
            FontTable = New List(Of FontTableData)
            TableRowEnd = False
        End Sub

        ''' <summary>
        ''' The leading ";" is the empty auto colour 0, which is why colour indices written in the
        ''' body start at 1.
        ''' </summary>
        Public Function GetRTFColourTable() As String
            Dim ct As String = ""

            If ColourTable.Count > 0 Then
                ct += "{\colortbl ;"
                For Each c As ColourTableData In ColourTable
                    ct += c.RTFTableFormat
                Next
                ct += "}"
            End If

            Return ct
        End Function

        ''' <summary>
        ''' Inserts the collected font entries after the first "}" that follows "{\fonttbl{", which
        ''' is the end of the header's first font entry. The rest of the header is kept unchanged.
        ''' </summary>
        Public Function GetFontTable(header As String) As String
            Dim startAt As Integer = header.IndexOf("{\fonttbl{")
            Dim stopAt As Integer = header.IndexOf("}", startAt) + 1
            Dim ftb As String = ""
            If FontTable.Count > 0 Then
                ftb = ftb & ""
                For Each f As FontTableData In FontTable
                    ftb += "{\f" & (FontTable.IndexOf(f) + 1).ToString & f.RTFTableFormat
                Next
            End If

            header = header.Substring(0, stopAt) & ftb & header.Substring(stopAt)

            Return header
        End Function

        ''' <summary>
        ''' Set by a bullet and cleared at the end of its line.
        ''' </summary>
        Public BulletOn As Boolean
        ''' <summary>
        ''' Pending left indent in twips, written by the next content.
        ''' </summary>
        Public IndentsToApply As Integer
        ''' <summary>
        ''' Pending RTF alignment code, such as \qc.
        ''' </summary>
        Public AlignToApply As String
        Public InTable As Boolean
        ''' <summary>
        ''' Set when a cell or row ends, so the next text starts with \pard.
        ''' </summary>
        Public PardToAdd As Boolean
        Public TableColumns As List(Of Integer)
        ''' <summary>
        ''' Indent and alignment captured when the table opened, then applied to each row.
        ''' </summary>
        Public TableIndent As Integer
        Public TableAlign As String
        Public ColourTable As List(Of ColourTableData)
        Public FontTable As List(Of FontTableData)
        ''' <summary>
        ''' True between a row end and the next row or table start. While it is set, line feeds add
        ''' no \par.
        ''' </summary>
        Public TableRowEnd As Boolean

    End Class

End Class
