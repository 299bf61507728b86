' Converts marked-up text with tags such as <b>, <clr="rrggbb">, <table="..."> and <rec=...> into
' RTF and loads it into a RichTextBox. ConvertGedcomToRichText clears the box, keeps the empty
' box's RTF header, and has ParseGedcom scan the text one character at a time. Each recognised tag
' goes to a g2rProcess handler and every other character to g2rProcessOtherChar. All handlers
' share one ParseGedcomData that carries pending paragraph settings, table state, and the colour
' and font tables collected on the way. After parsing, those tables are spliced into the header,
' and header, body and a closing brace become the box's Rtf.
#Region "Imports"

Imports System.Globalization
Imports System.Text.RegularExpressions

#End Region ' Imports

Public Class clsGedcomtoRTFHandlerExperiment

#Region "Private Variables"

    ''' <summary>
    ''' Point size used as the base for relative &lt;fs="..."&gt; sizes and for restoring the size
    ''' at &lt;/fs&gt;.
    ''' </summary>
    Private DefaultFont As Font

    ''' <summary>
    ''' Shared, so every instance renders into the box most recently passed to any constructor.
    ''' </summary>
    Protected Shared CallingObject As RichTextBox
#End Region

#Region "Constructors"

    ''' <summary>
    ''' e must be a RichTextBox at run time, because it is converted implicitly when stored in
    ''' CallingObject.
    ''' </summary>
    Public Sub New(ByVal DefFont As Font, ByVal e As Control)
        DefaultFont = DefFont
        CallingObject = e
    End Sub

#End Region

#Region "Private Classes"

    ''' <summary>
    ''' One colour in the RTF colour table, with components 0 to 255 parsed from a six-digit hex
    ''' tag.
    ''' </summary>
    Private Class ColourTableData

        Public Red As Integer
        Public Green As Integer
        Public Blue As Integer

        Public Sub New(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer)
            Red = r
            Green = g
            Blue = b
        End Sub

        Public ReadOnly Property RTFTableFormat() As String
            Get
                ' For example 255, 128, 0 gives "\red255\green128\blue0;".
                Return "\red" & Red.ToString & "\green" & Green.ToString & "\blue" & Blue.ToString & ";"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' One extra font for the RTF font table, where Style is an RTF font family name and CharSet a
    ''' numeric character-set string.
    ''' </summary>
    Private Class FontTableData

        Public Name As String
        Public Style As String
        Public CharSet As String

        Public Sub New(n As String, s As String, c As String)
            Name = n
            Style = s
            CharSet = c
        End Sub

        ''' <summary>
        ''' Unknown or empty family names fall back to \fnil.
        ''' </summary>
        Private ReadOnly Property rtfStyle
            Get
                Select Case Style
                    Case "nil", "roman", "swiss", "modern", "script", "decor", "tech", "bidi" : Return "\f" & Style
                    Case Else : Return "\fnil"
                End Select
            End Get
        End Property

        ''' <summary>
        ''' An empty CharSet leaves the charset keyword out entirely.
        ''' </summary>
        Private ReadOnly Property rtfCharset
            Get
                If CharSet = "" Then
                    Return ""
                Else
                    Return "\fcharset" & CharSet
                End If
            End Get
        End Property

        Public ReadOnly Property RTFTableFormat() As String
            Get
                ' Ends with ";}" because GetFontTable supplies the opening "{\fN"; Arial, swiss, 0
                ' gives "\fswiss\fcharset0 Arial;}".
                Return rtfStyle & rtfCharset & " " & Name & ";}"
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Parsing state shared by every handler during one conversion; settings such as indent and
    ''' alignment are held here as pending until the next text character or table tag uses them.
    ''' </summary>
    Private Class ParseGedcomData

        Public BulletOn As Boolean = False
        Public IndentsToApply As Integer = 0
        Public AlignToApply As String = ""
        Public InTable As Boolean = False
        ''' <summary>
        ''' Set when a cell, row or table ends, so the next text character starts with a fresh
        ''' \pard.
        ''' </summary>
        Public PardToAdd As Boolean = False
        Public TableColumns As New List(Of Integer)
        Public TableIndent As Integer = 0
        Public TableAlign As String = ""
        Public ColourTable As New List(Of ColourTableData)
        Public FontTable As New List(Of FontTableData)

        ''' <summary>
        ''' While True, a line feed does not emit \par, so line breaks between rows and right after
        ''' a table tag add no empty paragraphs.
        ''' </summary>
        Public TableRowEnd As Boolean = False
        Public TableDisplayedRowWidths As Boolean = False

        ''' <summary>
        ''' The leading ";" is the empty entry 0 (auto colour), so the first collected colour
        ''' becomes \cf1, matching the IndexOf + 1 numbering used by g2rProcessColour.
        ''' </summary>
        Public Function GetRTFColourTable() As String
            Dim RTFColourTable As String = ""

            If ColourTable.Count > 0 Then
                RTFColourTable = RTFColourTable & "{\colortbl ;"
                For Each c As ColourTableData In ColourTable
                    RTFColourTable = RTFColourTable & c.RTFTableFormat
                Next
                RTFColourTable = RTFColourTable & "}"
            End If

            Return RTFColourTable
        End Function

        ''' <summary>
        ''' Inserts the collected fonts into the header's existing \fonttbl group, numbering them
        ''' \f1, \f2 and so on after the header's own \f0.
        ''' </summary>
        Public Function GetFontTable(header As String) As String
            Dim fontstart As Integer = header.IndexOf("{\fonttbl{")
            ' The first "}" after "{\fonttbl{" closes the header's first font entry, so the new
            ' entries land inside the font table group, before its closing brace.
            Dim fontend As Integer = header.IndexOf("}", fontstart) + 1

            Dim rtffont As String = ""
            If FontTable.Count > 0 Then
                rtffont = rtffont & ""
                For Each Str As FontTableData In FontTable
                    ' The number is the list position + 1, the same number g2rProcessFont wrote as
                    ' \fN when it added the font.
                    rtffont = rtffont & "{\f" & (FontTable.IndexOf(Str) + 1).ToString & Str.RTFTableFormat
                Next
            End If

            header = header.Substring(0, fontend) & rtffont & header.Substring(fontend)

            Return header
        End Function


    End Class

#End Region

#Region "Convert from gedcom to RTF"

    ''' <summary>
    ''' Clearing first and setting the font makes the box produce an empty document whose header
    ''' carries DefaultFont as \f0.
    ''' </summary>
    Public Sub ConvertGedcomToRichText(ByVal Ged As String)

        CallingObject.Clear()
        CallingObject.Font = DefaultFont

        If Ged.Length > 0 Then

            ' Everything before the empty document's last \par is kept as the header; the body is
            ' appended after it and one "}" closes the document group.
            Dim StartOfData As Integer = CallingObject.Rtf.LastIndexOf("\par")
            Dim rtfheader As String = CallingObject.Rtf.Substring(0, StartOfData) & " "

            Dim rtf As String = ""
            Dim pgd As New ParseGedcomData
            ParseGedcom(Ged, rtf, pgd)

            If pgd.ColourTable.Count > 0 Then
                ' The colour table goes before the generator group when there is one, otherwise
                ' before the header's first carriage return.
                Dim index As Integer = rtfheader.IndexOf("{\*\generator")
                If index = -1 Then
                    index = rtfheader.IndexOf(vbCr)
                End If
                rtfheader = rtfheader.Substring(0, index) & pgd.GetRTFColourTable() & rtfheader.Substring(index)
            End If

            If pgd.FontTable.Count > 0 Then
                rtfheader = pgd.GetFontTable(rtfheader)
            End If

            rtf = rtfheader & rtf & "}"
            CallingObject.Rtf = rtf
        End If


    End Sub

    ''' <summary>
    ''' Scans ged one character at a time; each handler is called with pos on the tag's first
    ''' character and must leave pos on the last character it consumed, because the loop then adds
    ''' one.
    ''' </summary>
    Private Sub ParseGedcom(ByVal ged As String, ByRef rtf As String, ByRef pgd As ParseGedcomData)

        ' Matching takes the first entry that fits, so the forms with surrounding spaces come
        ' before the bare ones and their spaces are consumed with the tag.
        Dim Cmds As New List(Of String)
        ' Sections with an end command.
        Cmds.AddRange({"<b>", "</b>", "<i>", "</i>", "<u>", "</u>", "<s>", "</s>", "*", ">",
                       "<align=""", "<clr=""", "<hl=""", "</clr>", "</hl>",
                       "<font=""", "</font>", "<fs=""", "</fs>"})
        ' Static sections.
        Cmds.AddRange({"<table=""", "<row> ", "<row>", " | ", "| ", " |", "|", " </row>", "</row>", "</table>",
                       "<web=""", "<rec="})

        ' Set by a backslash so the following character is written as plain text, even if it would
        ' start a tag; the backslash itself is not output.
        Dim IgnoreCommand As Boolean = False
        Dim Length As Integer = ged.Length
        Dim pos As Integer = 0
        Dim ReprocessOtherCharIfFails As Boolean = False

        Do
            Dim c As Char = ged.Substring(pos, 1)

            If IgnoreCommand = False And c = "\" Then

                IgnoreCommand = True

            ElseIf IgnoreCommand = False Then

                Dim CommandProcessed As Boolean = False
                For Each Cmd As String In Cmds
                    ' Guards Substring, so a tag prefix cut off at the end of the text is never
                    ' matched.
                    If pos + Cmd.Length <= Length Then
                        If ged.Substring(pos, Cmd.Length) = Cmd Then

                            Select Case Cmd

                                Case "<b>", "</b>", "<i>", "</i>", "<u>", "</u>", "<s>", "</s>",
                                     "</clr>", "</hl>",
                                     "</font>", "</fs>",
                                     " | ", "| ", " |", "|", " </row>", "</row>", "</table>"
                                    g2rProcessSimpleCommand(ged, rtf, pos, pgd, Cmd)

                                Case "*"
                                    g2rProcessBullet(ged, rtf, pos, pgd, Cmd)

                                Case ">"
                                    g2rProcessIndent(ged, rtf, pos, pgd, Cmd)

                                Case "<align="""
                                    g2rProcessAlign(ged, rtf, pos, pgd, Cmd)

                                Case "<clr=""", "<hl="""
                                    g2rProcessColour(ged, rtf, pos, pgd, Cmd)

                                Case "<font="""
                                    g2rProcessFont(ged, rtf, pos, pgd, Cmd)

                                Case "<fs="""
                                    g2rProcessFontSize(ged, rtf, pos, pgd, Cmd)

                                Case "<table="""
                                    g2rProcessTable(ged, rtf, pos, pgd, Cmd)

                                Case "<row> ", "<row>"
                                    g2rProcessTableRow(ged, rtf, pos, pgd, Cmd)

                                Case "<web="""
                                    g2rProcessWebLink(ged, rtf, pos, pgd, Cmd)

                                Case "<rec="
                                    g2rProcessIndividualLink(ged, rtf, pos, pgd, Cmd)

                            End Select

                            CommandProcessed = True
                            ReprocessOtherCharIfFails = True
                            Exit For
                        End If
                    End If
                Next
                ' A character that starts no known tag, such as a lone "<", is output as text.
                If Not CommandProcessed Then
                    If ReprocessOtherCharIfFails Then ReprocessOtherCharIfFails = False
                    g2rProcessOtherChar(ged, rtf, pos, pgd, c)
                End If
            ElseIf IgnoreCommand Then
                g2rProcessOtherChar(ged, rtf, pos, pgd, c)
                IgnoreCommand = False
            End If

            pos += 1
        Loop While pos < Length

    End Sub

    ''' <summary>
    ''' Escapes text for RTF field results: characters above 127 become \'hh using their ANSI code,
    ''' and braces and backslashes get a backslash.
    ''' </summary>
    Private Function RTFStringConvert(ByVal s As String)
        Dim str As String = ""
        For Each c As Char In s
            If Asc(c) > 127 Then
                str = str & "\'" & Hex(Asc(c))
            ElseIf c = "{" Or c = "}" Or c = "\" Then
                str = str & "\" & c
            Else
                str = str & c
            End If
        Next
        Return str
    End Function

    ''' <summary>
    ''' Handles &lt;web="target"&gt; and &lt;web="target","shown text"&gt;, emitting an RTF
    ''' HYPERLINK field whose result is underlined in colour 1.
    ''' </summary>
    Private Sub g2rProcessWebLink(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pos += cmd.Length
        Dim i As Integer = ged.IndexOf("""", pos)
        If i <> -1 Then
            Dim lnk As String = ged.Substring(pos, i - pos)
            pos = i + 1
            Dim Endcmd As Integer = ged.IndexOf(">", pos)
            Dim StartVis As Integer = ged.IndexOf("""", pos)
            Dim vis As String = lnk
            ' A quote before the next ">" means shown text follows; it runs up to the closing
            ' quote-and-bracket sequence, and pos is left on the ">".
            If (StartVis > -1 And StartVis < Endcmd) Then
                Endcmd = ged.IndexOf(""">", pos)
                vis = ged.Substring(StartVis + 1, Endcmd - (StartVis + 1))
                pos = Endcmd + 1
            Else
                pos = ged.IndexOf(">", pos)
                If pos = -1 Then pos = i
            End If
            ' With no separate shown text, the first letter of the target is upper-cased, or
            ' lower-cased if that changes nothing, so the field target differs in case from the
            ' shown text.
            If lnk = vis Then
                lnk = lnk.Substring(0, 1).ToUpper & lnk.Substring(1)
                If lnk = vis Then
                    lnk = lnk.Substring(0, 1).ToLower & lnk.Substring(1)
                End If
                rtf &= "{\field{\*\fldinst{HYPERLINK """ & lnk & """}}{\fldrslt{\ul\cf1\cf1\ul " & RTFStringConvert(vis) & "}}}"
            Else
                rtf &= "{\field{\*\fldinst{HYPERLINK """ & lnk & """}}{\fldrslt{\ul\cf1\cf1\ul " & RTFStringConvert(vis) & "}}}"
            End If

        End If
    End Sub

    ''' <summary>
    ''' Handles &lt;rec=ID,"shown text",text&gt;, emitting a HYPERLINK field whose target is "rec:"
    ''' followed by ID.
    ''' </summary>
    Private Sub g2rProcessIndividualLink(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pos += cmd.Length

        Dim i As Integer = ged.IndexOf(",", pos)
        If i <> -1 Then
            Dim lnk As String = ged.Substring(pos, i - pos)
            pos = i + 1
            Dim Endcmd As Integer = ged.IndexOf(""",text>", pos)

            Dim StartVis As Integer = ged.IndexOf("""", pos)
            Dim vis As String = lnk
            If (StartVis > -1 And StartVis < Endcmd) Then
                vis = ged.Substring(StartVis + 1, Endcmd - (StartVis + 1))
                ' Endcmd is the quote before ",text>", so adding 6 leaves pos on the closing ">".
                pos = Endcmd + 6
            Else
                pos = ged.IndexOf(">", pos)
                If pos = -1 Then pos = i
            End If

            rtf &= "{\field{\*\fldinst{HYPERLINK ""rec:" & lnk & """}}{\fldrslt{\ul\cf1\cf1\ul " & RTFStringConvert(vis) & "}}}"

        End If
    End Sub

    ''' <summary>
    ''' Starts a table row: emits the row definition from the widths stored by g2rProcessTable, then
    ''' marks the paragraph as inside the table.
    ''' </summary>
    Private Sub g2rProcessTableRow(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)


        ' Leaves pos on the last character of "<row>" or "<row> ", which also consumes an optional
        ' trailing space.
        pos += cmd.Length - 1

        pgd.TableRowEnd = False

        Dim indent As String = ""
        Dim trq As String = ""

        ' Any pending indent gives a fixed 720-twip row offset, whatever its size.
        If pgd.TableIndent > 0 Then
            indent = "\trleft" & (720)
        End If
        If Not pgd.TableAlign = "" Then
            ' Paragraph alignment such as \qc is turned into the matching row alignment \trqc.
            trq = pgd.TableAlign.Replace("\q", "\trq")

        End If
        If pgd.InTable AndAlso pgd.TableDisplayedRowWidths = False Then
            rtf &= "\trowd \trgaph108" & indent & trq & "\trpaddl108\trpaddr108\trpaddfl3\trpaddfr3 "
            Dim x As Integer = 0
            ' Cell boundaries are cumulative right edges: widths 2000|3000 give
            ' \cellx2000\cellx5000.
            For Each s As Integer In pgd.TableColumns
                x += s
                rtf &= "\cellx" & x.ToString()
            Next
        End If
        rtf &= " \intbl "
    End Sub


    ''' <summary>
    ''' Handles &lt;table="w1|w2|..."&gt;; each width must parse as an integer, otherwise the method
    ''' returns without entering table mode.
    ''' </summary>
    Private Sub g2rProcessTable(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pos += cmd.Length
        Dim j As Integer = ged.IndexOf("""", pos)
        If j <> -1 Then

            Dim tablewidthnums As String() = ged.Substring(pos, j - pos).Split("|"c)
            pgd.TableColumns.Clear()
            For Each s As String In tablewidthnums
                Dim n As Integer
                If IsNumeric(s.Trim) AndAlso Integer.TryParse(s, n) Then
                    pgd.TableColumns.Add(n)
                Else
                    Exit Sub
                End If
            Next
            pgd.InTable = True
            pgd.TableRowEnd = True
            ' Pending indent and alignment are moved to the table and cleared, so they shape the
            ' rows rather than the next paragraph.
            pgd.TableIndent = pgd.IndentsToApply
            pgd.TableAlign = pgd.AlignToApply
            pgd.IndentsToApply = 0
            pgd.AlignToApply = ""
            pgd.TableDisplayedRowWidths = False
            ' Leaves pos on the ">" closing the tag, or on the closing quote if none follows.
            pos = ged.IndexOf(">", j)
            If pos = -1 Then pos = j
        End If

    End Sub

    ''' <summary>
    ''' Writes one text character, first flushing any pending \pard with alignment and indent.
    ''' </summary>
    Private Sub g2rProcessOtherChar(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal c As Char)

        If pgd.IndentsToApply > 0 Then
            rtf &= "\pard" & pgd.AlignToApply & "\li" & pgd.IndentsToApply & " "
            pgd.IndentsToApply = 0
            pgd.PardToAdd = False
        ElseIf pgd.AlignToApply <> "" Then
            rtf &= "\pard" & pgd.AlignToApply & " "
            pgd.PardToAdd = False
        End If

        pgd.AlignToApply = ""
        Dim Added As Boolean = False
        ' Added records that a \pard was just written, so a line feed ending a bullet does not
        ' write a second one.
        If pgd.PardToAdd = True Then
            rtf = rtf & "\pard "
            pgd.PardToAdd = False
            Added = True
        End If

        ' Carriage returns are dropped; only the line feed of a CRLF pair produces \par.
        If c = vbCr Then
        ElseIf c = vbLf Then
            If Not pgd.TableRowEnd Then rtf &= "\par "
            ' A bullet paragraph lasts until the next line feed, which resets formatting with
            ' \pard.
            If pgd.BulletOn Then
                If Not Added Then rtf &= "\pard "
                pgd.BulletOn = False
            End If
        ElseIf c = "{" Or c = "}" Or c = "\" Then
            rtf &= "\" & c
        ElseIf c = vbTab Then
            rtf &= "\tab "
        ElseIf AscW(c) > 127 Then
            rtf &= "\u" & If(AscW(c) > 32767, AscW(c) - 65536, AscW(c)).ToString() & "?"
        Else
            rtf &= c
        End If

    End Sub

    ''' <summary>
    ''' Handles &lt;fs="+n"&gt; and &lt;fs="-n"&gt;, sizes relative to DefaultFont; an unsigned
    ''' value or non-numeric text produces no output.
    ''' </summary>
    Private Sub g2rProcessFontSize(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pos += cmd.Length
        Dim j As Integer = ged.IndexOf("""", pos)
        If j <> -1 Then
            Dim size As String = ged.Substring(pos, j - pos)

            If size.Length >= 2 Then
                Dim s As String = size.Substring(0, 1)
                If Not (s <> "+" And s <> "-") Then
                    Dim offset As Integer = 1
                    If s = "-" Then
                        offset = -1
                    End If

                    size = ged.Substring(pos + 1, j - (pos + 1))

                    If IsNumeric(size) Then
                        ' RTF \fs is in half points: +2 with a 10-point default gives (2 + 10) * 2
                        ' = \fs24.
                        rtf &= "\fs" & CInt((Val(size) * offset + DefaultFont.Size) * 2.0#).ToString & " "
                        pos = ged.IndexOf(">", j)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles &lt;font="Name"&gt; or &lt;font="Name","style",charset&gt;, adding the font to the
    ''' table and switching to it with \fN.
    ''' </summary>
    Private Sub g2rProcessFont(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pos += cmd.Length
        Dim j As Integer = ged.IndexOf("""", pos)
        If j <> -1 Then
            Dim fontname = ged.Substring(pos, j - pos)
            Dim style = ""
            Dim charset = ""
            pos = j + 1
            j = ged.IndexOf(">", pos)
            If j <> -1 Then
                ' After the name's closing quote the rest up to ">" is split on commas: "" alone
                ' for the short form, or "", "style", charset for the long one.
                Dim parameters As String() = ged.Substring(pos, j - pos).Split(","c)
                If parameters.Length = 1 Or parameters.Length = 3 Then

                    If parameters.Length = 3 Then
                        parameters(1) = parameters(1).Trim
                        ' A non-empty style must be wrapped in quotes and longer than three
                        ' characters, otherwise the tag is not converted.
                        If Not parameters(1) = "" And
                                       (parameters(1).Length <= 3 Or
                                        Not parameters(1).StartsWith("""") Or
                                        Not parameters(1).EndsWith("""")) Then
                            Exit Sub
                        End If
                        If Not parameters(1) = "" Then
                            style = parameters(1).Trim.Substring(1, parameters(1).Trim.Length - 2)
                        End If
                        If Not IsNumeric(parameters(2)) Then
                            Exit Sub
                        Else
                            charset = parameters(2).Trim
                        End If
                    End If

                    Dim tb As New FontTableData(fontname, style, charset)
                    Dim fontIndex As Integer = pgd.FontTable.IndexOf(tb)
                    If fontIndex = -1 Then
                        pgd.FontTable.Add(tb)
                        ' Count after adding is the new font's 1-based position, the same \fN
                        ' number GetFontTable gives it.
                        fontIndex = pgd.FontTable.Count
                    End If
                    rtf &= "\f" & fontIndex.ToString() & " "

                    pos = j
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles &lt;clr="rrggbb"&gt; and &lt;hl="rrggbb"&gt;, adding the colour to the table and
    ''' writing \cfN or \highlightN with its 1-based index.
    ''' </summary>
    Private Sub g2rProcessColour(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pos += cmd.Length

        ' Guarantees that the six hex digits and the following quote and ">" lie within the text.
        If pos + 8 <= ged.Length - 1 Then
            Dim hexcolour = ged.Substring(pos, 6)
            If Regex.IsMatch(hexcolour, "^[0-9a-fA-F]+$") Then
                ' Each pair of hex digits is one component: "ff8000" gives 255, 128, 0.
                Dim cd As New ColourTableData(Integer.Parse(hexcolour.Substring(0, 2), NumberStyles.HexNumber),
                                              Integer.Parse(hexcolour.Substring(2, 2), NumberStyles.HexNumber),
                                              Integer.Parse(hexcolour.Substring(4, 2), NumberStyles.HexNumber))
                If Not pgd.ColourTable.Contains(cd) Then
                    pgd.ColourTable.Add(cd)
                End If
                Select Case cmd
                    Case "<clr="""
                        rtf &= "\cf"
                    Case "<hl="""
                        rtf &= "\highlight"
                End Select
                rtf &= (pgd.ColourTable.IndexOf(cd) + 1) & " "
                ' The digits, the closing quote and the ">" take 7 characters, leaving pos on the
                ' ">".
                pos += 7
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the first letter after the quote is read (l, r, c or j); the alignment stays pending
    ''' until the next text, bullet or table.
    ''' </summary>
    Private Sub g2rProcessAlign(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pos += cmd.Length
        Dim st As String = ged.Substring(pos, 1)

        Select Case st

            Case "l" : pgd.AlignToApply = "\ql"

            Case "r" : pgd.AlignToApply = "\qr"

            Case "c" : pgd.AlignToApply = "\qc"

            Case "j" : pgd.AlignToApply = "\qj"

            Case Else

        End Select
        ' Moves from the letter past the quote onto the ">".
        pos += 2

    End Sub

    ''' <summary>
    ''' Counts a run of "&gt;" characters at 720 twips each, so "&gt;&gt;" gives a pending indent of
    ''' 1440.
    ''' </summary>
    Private Sub g2rProcessIndent(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        pgd.IndentsToApply = 0
        Do
            pos += 1
            pgd.IndentsToApply += 720
        Loop Until pos >= ged.Length OrElse
            ged.Substring(pos, 1) <> ">"
        ' Steps back so pos ends on the last ">" of the run.
        pos -= 1
    End Sub

    ''' <summary>
    ''' Starts a bulleted paragraph, indented 360 twips more than any pending indent: "&gt;*" gives
    ''' \li1080.
    ''' </summary>
    Private Sub g2rProcessBullet(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)
        Dim indentsize As Integer = 360 + pgd.IndentsToApply
        pgd.IndentsToApply = 0
        rtf &= "\pard{\*\pn\pnlvlblt}\li" & indentsize & pgd.AlignToApply & " "
        pgd.BulletOn = True
        pgd.AlignToApply = ""
        pgd.PardToAdd = False
    End Sub

    ''' <summary>
    ''' Resets pending paragraph settings after a cell, row or table and asks for a \pard before the
    ''' next text.
    ''' </summary>
    Private Sub ClearParagraphSettings(ByRef pgd As ParseGedcomData)
        pgd.IndentsToApply = 0
        pgd.AlignToApply = ""
        pgd.BulletOn = False
        pgd.PardToAdd = True
    End Sub

    ''' <summary>
    ''' Emits fixed RTF for tags without arguments, then leaves pos on the tag's last character.
    ''' </summary>
    Private Sub g2rProcessSimpleCommand(ByVal ged As String, ByRef rtf As String, ByRef pos As Integer, ByRef pgd As ParseGedcomData, ByVal cmd As String)

        Select Case cmd

            Case "<b>" : rtf &= "\b "

            Case "</b>" : rtf &= "\b0 "

            Case "<i>" : rtf &= "\i "

            Case "</i>" : rtf &= "\i0 "

            Case "<u>" : rtf &= "\ul "

            Case "</u>" : rtf &= "\ulnone "

            Case "<s>" : rtf &= "\strike "

            Case "</s>" : rtf &= "\strike0 "

            Case "</clr>" : rtf &= "\cf0 "

            Case "</hl>" : rtf &= "\highlight0 "

            Case "</font>" : rtf &= "\f0 "

            ' Restores DefaultFont's size in half points.
            Case "</fs>" : rtf &= "\fs" & CInt(DefaultFont.Size * 2.0!).ToString & " "

            Case " | ", "| ", " |", "|"
                If pgd.PardToAdd Then
                    rtf &= "\pard "
                    pgd.PardToAdd = False
                End If
                rtf &= "\cell "
                ClearParagraphSettings(pgd)

            Case " </row>", "</row>"
                If pgd.PardToAdd Then
                    rtf &= "\pard "
                    pgd.PardToAdd = False
                End If
                ' \cell closes the last cell; \row closes the row whose definition
                ' g2rProcessTableRow wrote.
                rtf &= "\cell\row "
                pgd.TableRowEnd = True
                ClearParagraphSettings(pgd)

            Case "</table>"
                pgd.InTable = False
                ClearParagraphSettings(pgd)
                rtf &= "\pard "
                pgd.TableRowEnd = False
                ' A CRLF right after </table> is skipped so it does not add an empty paragraph.
                If pos + cmd.Length + 1 < ged.Length AndAlso ged.Substring(pos + cmd.Length, 2) = vbCrLf Then
                    pos += 2
                End If


            Case Else

        End Select
        pos += cmd.Length - 1

    End Sub

#End Region

End Class 'clsGedcomtoRTFHandlerExperiment
