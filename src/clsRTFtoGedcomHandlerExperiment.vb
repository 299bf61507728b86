''' <summary>
''' Converts RTF text into a tag markup built from tags such as &lt;b&gt;, &lt;font=...&gt;,
''' &lt;fs=...&gt;, &lt;clr=...&gt;, &lt;table=...&gt;, &lt;row&gt; and &lt;web=...&gt;, escaping
''' the characters *, &lt;, |, &gt; and backslash with a backslash. ConvertRTFtoFHFormat resets the
''' font and colour lists and hands the text to ParseRTF, which recurses once per brace group and
''' passes each control word to ParseCommand. ParseCommand fills the font and colour lists from the
''' header groups and then writes tags, keeping open tags, table layout and pending paragraph
''' prefixes in one ParseInfo passed by reference. ConvertURLs then wraps bare web addresses in the
''' result. The font hashtable and control are Shared, so each new instance replaces them for every
''' instance.
''' </summary>
Public Class clsRTFtoGedcomHandlerExperiment
	''' <summary>
	''' Filled in the order font table groups appear, and indexed directly by the number in a later
	''' \fN, so \f1 reads the second entry.
	''' </summary>
	Private FontList As List(Of FontInfo)
	''' <summary>
	''' Six-digit hex colours; the empty auto entry before the first semicolon is never stored, so
	''' RTF colour N sits at index N-1.
	''' </summary>
	Private ColourTableList As List(Of String)

	Private _DefaultFont As Font
	Protected Shared CallingObject As Control

	''' <summary>
	''' Shared so the nested FontInfo class can read it in SetFontName; keys are lower-case font
	''' names, values 1 to 5 pick a family.
	''' </summary>
	Protected Shared _FontHashTable As Hashtable

	Public LinkedUsers As New List(Of Integer)

	''' <summary>
	''' The shared members are overwritten here, so the most recently constructed instance decides
	''' the font hashtable for all instances.
	''' </summary>
	Public Sub New(ByVal DefaultFont As Font, ByVal e As System.Windows.Forms.Control, ByVal FontList As Hashtable)
		_DefaultFont = DefaultFont
		CallingObject = e
		_FontHashTable = FontList
	End Sub

	''' <summary>
	''' Strips tags from the end of FHOut working backwards: a '&gt;' not preceded by '/' starts a
	''' tag, the matching '&lt;' marks the cut, and scanning goes on only while another '&gt;' sits
	''' just before the cut. Trace "abc&lt;b&gt;&lt;i&gt;": the cut at "&lt;i&gt;" leaves
	''' "abc&lt;b&gt;", a '&gt;' precedes it so the loop continues, and the cut at "&lt;b&gt;"
	''' leaves "abc". Index 0 is never examined.
	''' </summary>
	Private Sub RemoveEndCommands(ByRef FHOut As String)
		Dim i As Integer = FHOut.Length - 1
		Dim PreCommand As Boolean = True

		Do While i > 0
			If PreCommand And FHOut.Substring(i, 1) = ">" Then
				If i > 0 AndAlso FHOut.Substring(i - 1, 1) = "/" Then
					Exit Do
				End If
				PreCommand = False
			ElseIf Not PreCommand And FHOut.Substring(i, 1) = "<" AndAlso i > 0 AndAlso FHOut.Substring(i - 1, 1) <> "/" Then
				PreCommand = True
				FHOut = FHOut.Substring(0, i)
				If Not (i > 2 AndAlso FHOut.Substring(i - 1, 1) = ">" AndAlso Not FHOut.Substring(i - 2, 1) = "/") Then
					Exit Do
				End If
			End If
			i -= 1
		Loop

	End Sub

	''' <summary>
	''' Takes a size already converted to points and returns a size tag relative to the default, an
	''' empty string when nothing changes, or "&lt;/fs&gt;" when returning to the default after a
	''' size tag. With default 10, size 12 gives &lt;fs="+2"&gt; and size 8 gives &lt;fs="-2"&gt;.
	''' </summary>
	Private Function DisplayFontSize(ByVal FontSize As Integer, ByRef pi As ParseInfo) As String
		Dim output As String = ""

		' Acts only on the first size seen (CurrentFontSize -1) or on an actual change of size.
		If pi.CurrentFontSize = -1 Or (pi.CurrentFontSize <> -1 And FontSize <> pi.CurrentFontSize) Then
			If FontSize = pi.DefaultFontSize Then
				If pi.CurrentFontSize <> -1 And pi.FontSizeChanged Then
					output = "</fs>"
				End If
			Else
				pi.CurrentFontSize = FontSize

				' A plus sign is added only for larger sizes, because a negative difference
				' already prints its own minus sign.
				Dim Modifier As String = IIf(FontSize > pi.DefaultFontSize, "+", "")
				output = "<fs=""" & Modifier & FontSize - pi.DefaultFontSize & """>"
				pi.FontSizeChanged = True
			End If
		End If
		' Recorded even when the default size returns, so a repeat of the same size later writes
		' nothing.
		pi.CurrentFontSize = FontSize

		Return output
	End Function

	''' <summary>
	''' Expects CurrentPos just after the \colortbl control word. Each \redR\greenG\blueB; entry
	''' becomes an RRGGBB string, so \red255\green0\blue128; gives "FF0080".
	''' </summary>
	Private Sub ProcessColourTable(ByRef RTFText As String, ByRef CurrentPos As Integer, ByRef pi As ParseInfo)
		Dim EndPos As Integer
		Dim RedPos As Integer
		Dim GreenPos As Integer
		Dim BluePos As Integer
		Dim SemiColonPos As Integer
		Dim r As String
		Dim g As String
		Dim b As String
		Dim rgbHex As String

		' Only entries before the first closing brace are read, so \red words in later groups are
		' not taken into the table.
		EndPos = RTFText.IndexOf("}", CurrentPos)
		Do While RTFText.Substring(CurrentPos, 1) <> "}"
			RedPos = RTFText.IndexOf("\red", CurrentPos)
			If RedPos <= -1 Or RedPos >= EndPos Then Exit Do

			GreenPos = RTFText.IndexOf("\green", RedPos)
			BluePos = RTFText.IndexOf("\blue", GreenPos)
			SemiColonPos = RTFText.IndexOf(";", BluePos)

			' The leading "0" and Right$ pad single hex digits to two, so 0 becomes "00" and 10
			' becomes "0A".
			r = Right$("0" & Hex$(Val(RTFText.Substring(RedPos + 4, GreenPos - (RedPos + 4)))), 2)
			g = Right$("0" & Hex$(Val(RTFText.Substring(GreenPos + 6, BluePos - (GreenPos + 6)))), 2)
			b = Right$("0" & Hex$(Val(RTFText.Substring(BluePos + 5, SemiColonPos - (BluePos + 5)))), 2)
			rgbHex = r & g & b
			ColourTableList.Add(rgbHex)
			CurrentPos = SemiColonPos

		Loop
		' Leaves CurrentPos on the table's closing brace so the calling ParseRTF sees it and ends
		' the colour table group.
		CurrentPos = EndPos

		Return
	End Sub

	''' <summary>
	''' Level starts at 0, so the outer document group is parsed at level 1, the only level whose
	''' plain text is written out.
	''' </summary>
	Public Sub ConvertRTFtoFHFormat(ByRef RTFText As String, ByRef FHOut As String)
		Dim Level As Integer = 0
		Dim Parent As String = ""
		Dim pi As New ParseInfo(_DefaultFont)
		Dim Pos As Integer = 0

		' In the font table the first \fN of a group only creates the entry, and a name is read
		' only after a later control word ending in a space; inserting \fnil gives "{\f0 Name;"
		' such a word so the name is not lost.
		If RTFText.Contains("{\f0 ") Then
			RTFText = RTFText.Replace("{\f0 ", "{\f0\fnil ")
		End If

		' Fresh lists for each conversion keep font and colour indexes tied to this document's own
		' tables.
		FontList = New List(Of FontInfo)
		ColourTableList = New List(Of String)
		ParseRTF(RTFText, FHOut, Pos, Parent, Level, pi)

		ConvertURLs(FHOut)
	End Sub

	Public Sub ConvertURLs(ByRef FHText As String)
		Dim Urls As List(Of String)

		' Conversion is switched off unless the RTFAutoConvertURLs option is set.
		If Not AncestralSourcesGlobals.Opt.GetBooleanValue("RTFAutoConvertURLs", "00") Then Exit Sub
		If Not (FHText.Contains("http") Or FHText.Contains("www.")) Then Exit Sub

		Urls = New List(Of String)(New String() {"https://", "http://", "www."})

		For Each u In Urls
			Dim Output As String = ""
			Dim i As Integer = 0

			Do While i < FHText.Length
				Dim j As Integer = FHText.IndexOf(u, i)
				If j = -1 Then
					Output &= FHText.Substring(i, FHText.Length - i)
					Exit Do
				Else
					' A prefix found inside an existing tag is copied unchanged.
					If Not InsideFHGedcomCommand(FHText, j) Then
						Dim k As Integer = j + u.Length
						Dim SpecialChar As Boolean = False

						' The address ends at a space, CR, LF, or an unescaped |, <, > or *; a
						' backslash makes the following character part of the address.
						Do While k < FHText.Length
							Dim Char1 As Char = CChar(FHText.Substring(k, 1))
							If Char1 = "\" And Not SpecialChar Then
								SpecialChar = True
							ElseIf (Char1 = "|" Or Char1 = "<" Or Char1 = ">" Or Char1 = "*") And Not SpecialChar Or Char1 = vbCr Or Char1 = vbLf Or Char1 = " " Then
								Exit Do
							ElseIf SpecialChar Then
								SpecialChar = False
							End If
							k += 1
						Loop

						If k - j > 4 Then
							Output &= FHText.Substring(i, j - i) & "<web=""" & FHText.Substring(j, k - j) & """>"
							i = k
						Else
							' Copies through one character past the match so the next IndexOf
							' starts beyond it and the loop always advances.
							Output &= FHText.Substring(i, j + 1 - i)
							i = j + 1
						End If

					Else
						Output &= FHText.Substring(i, j + 1 - i)
						i = j + 1
					End If
				End If
			Loop

			' The next prefix pass searches this rewritten text, including the tags just added.
			FHText = Output
		Next
	End Sub

	Private Function InsideFHGedcomCommand(ByVal FHText As String, ByVal Pos As Integer) As Boolean
		'We need to check if we are inside a FH command. If we are then we want to-
		'- skip rather than add the html code within the command, but if we are not-
		'- we want to add the html code.
		'Remember: < & > characters have to be represented by \< \> or \\ in RTF

		Do While Pos >= 0
			' The nearest unescaped '<' to the left means Pos is inside a tag; the nearest
			' unescaped '>' means it is outside; reaching the start also counts as outside.
			If FHText.Substring(Pos, 1) = "<" Then
				If Pos = 0 Then Return True
				If FHText.Substring(Pos - 1, 1) <> "\" Then Return True
			ElseIf FHText.Substring(Pos, 1) = ">" Then
				If Pos = 0 Then Return False
				If FHText.Substring(Pos - 1, 1) <> "\" Then Return False
			End If
			Pos -= 1
		Loop

		Return False
	End Function


	''' <summary>
	''' Each "{" starts a nested call with Level + 1 that shares CurrentPos, FHOut and pi by
	''' reference and returns at the matching "}". Parent and ThisFont belong to one call, so
	''' "fonttbl" set inside the font table group reaches its nested font groups, and each font
	''' group creates its own FontInfo.
	''' </summary>
	Private Sub ParseRTF(ByRef RTFText As String, ByRef FHOut As String, ByRef CurrentPos As Integer, ByVal Parent As String, ByVal Level As Integer, ByRef pi As ParseInfo)
		Dim Ch As String
		Dim ThisFont As FontInfo = Nothing

		Do While CurrentPos <= RTFText.Length - 1
			If RTFText.Substring(CurrentPos, 1) = "{" Then
				CurrentPos += 1
				ParseRTF(RTFText, FHOut, CurrentPos, Parent, Level + 1, pi)
			ElseIf RTFText.Substring(CurrentPos, 1) = "\" Then
				CurrentPos += 1
				' RTF escapes for backslash and braces are literal characters; a backslash is
				' written twice because the output markup escapes with it.
				If RTFText.Substring(CurrentPos, 1) = "\" Or RTFText.Substring(CurrentPos, 1) = "{" Or RTFText.Substring(CurrentPos, 1) = "}" Then
					FHOut = FHOut & RTFText.Substring(CurrentPos, 1)
					If RTFText.Substring(CurrentPos, 1) = "\" Then FHOut = FHOut & "\"
					CurrentPos += 1
				Else
					ParseCommand(RTFText, FHOut, CurrentPos, Parent, Level, ThisFont, pi)
				End If
			ElseIf RTFText.Substring(CurrentPos, 1) = "}" Then
				CurrentPos += 1
				Exit Sub
			Else
				' Text is written only at level 1, so text inside nested groups such as the font
				' table, fields or formatting groups is dropped.
				If Level = 1 Then
					Ch = RTFText.Substring(CurrentPos, 1)
					Select Case Ch
						Case "*", "<", "|", ">", "\"
							FHOut = FHOut & "\"
					End Select
					' Raw line breaks in RTF are not content; output line breaks come from \par.
					If RTFText.Substring(CurrentPos, 1) <> vbCr And RTFText.Substring(CurrentPos, 1) <> vbLf Then FHOut = FHOut & RTFText.Substring(CurrentPos, 1)
				End If
				CurrentPos += 1
			End If
		Loop

	End Sub

	''' <summary>
	''' Reads a control word from CurrentPos up to a space, brace, backslash, CR or LF, consuming
	''' one trailing space as the RTF delimiter. Outside the font table it writes tags for the word
	''' or updates pi; inside the font table it fills FontInfo entries.
	''' </summary>
	Private Sub ParseCommand(ByRef RTFText As String, ByRef FHOut As String, ByRef CurrentPos As Integer, ByRef Parent As String, ByVal Level As Integer, ByRef ThisFont As FontInfo, ByRef pi As ParseInfo)
		Try
			Dim cmd As String = ""
			Dim cmd2 As String
			Do While CurrentPos <= RTFText.Length - 1
				cmd &= RTFText.Substring(CurrentPos, 1)
				CurrentPos += 1
				If RTFText.Substring(CurrentPos, 1) = " " _
				Or RTFText.Substring(CurrentPos, 1) = "{" _
				Or RTFText.Substring(CurrentPos, 1) = "}" _
				Or RTFText.Substring(CurrentPos, 1) = "\" _
				Or RTFText.Substring(CurrentPos, 1) = vbCr _
				Or RTFText.Substring(CurrentPos, 1) = vbLf Then
					' After a hex escape the reading carries on past spaces, so "\'e9cole
					' nous\par" yields "'e9cole nous", and the following text is written out
					' further down.
					If RTFText.Substring(CurrentPos, 1) = " " And cmd.StartsWith("'") Then
						Continue Do
					End If
					' The space that ends a control word is its delimiter and is consumed, not
					' kept as text.
					If RTFText.Substring(CurrentPos, 1) = " " Then CurrentPos += 1
					Exit Do
				End If
			Loop

			' cmd2 keeps the original case and spacing for decoding characters; cmd is lower-cased
			' and trimmed for matching.
			cmd2 = cmd
			cmd = cmd.ToLower.Trim
			If Parent = "fonttbl" Then
				' The first \fN of a group makes the entry, so list position follows order of
				' appearance rather than the number N.
				If cmd.StartsWith("f") And ThisFont Is Nothing Then
					ThisFont = New FontInfo
					FontList.Add(ThisFont)
				Else
					Select Case cmd
						Case "fnil", "froman", "fswiss", "fmodern", "fscript", "fdecor", "ftech", "fbidi"
							ThisFont.SetFamily(cmd)
						Case Else
							If cmd.StartsWith("fcharset") Then ThisFont.SetCharSet(cmd)
					End Select

					' The previous character is the consumed delimiter space; the font name
					' follows it and runs up to the semicolon, which is left for ParseRTF to skip
					' as nested text.
					If RTFText.Substring(CurrentPos - 1, 1) = " " Then
						Dim s As String = ""
						Do While CurrentPos <= RTFText.Length - 1
							s &= RTFText.Substring(CurrentPos, 1)
							CurrentPos += 1
							If RTFText.Substring(CurrentPos, 1) = ";" Then Exit Do
						Loop
						ThisFont.SetFontName(s)
					End If
				End If
			Else
				' The first control word after a run of \cellx closes the opening table tag, so
				' \cellx1000\cellx2500\cellx4000 then \pard gives <table="1000|1500|1500">
				' followed by a line break.
				If Not cmd.StartsWith("cellx") And pi.InsideTable And Not pi.TableColumnCountCompleted And pi.TableColumnCount > 0 Then
					FHOut &= """>" & vbCrLf
					pi.TableColumnCountCompleted = True
				End If
				If Level = 1 Then
					If cmd.StartsWith("'") And cmd.Length >= 3 Then
						' The two hex digits are used directly as the character code, so \'e9
						' gives U+00E9; characters after them are escaped and copied.
						Dim c2 As Char = Convert.ToChar(Convert.ToInt16(cmd2.Substring(1, 2), 16))

						FHOut &= c2
						If cmd2.Length > 3 Then
							For Each c As Char In cmd2.Substring(3)
								If c = "*"c Or c = "<"c Or c = "|"c Or c = ">"c Then FHOut &= "\"
								FHOut &= c
							Next
						End If
						'This is a hexadecimal character reference
					ElseIf cmd.StartsWith("u") And cmd.Length >= 4 AndAlso IsNumeric(cmd.Substring(1, cmd.Length - 2)) Then
						' The last character is the RTF fallback character and is dropped, so
						' "u233?" gives U+00E9; ChrW maps negative values into the upper range, so
						' -3913 gives U+F0B7.
						Dim c2 As Char = ChrW(Convert.ToInt16(cmd2.Substring(1, cmd2.Length - 2), 10))
						FHOut &= c2
					ElseIf cmd.StartsWith("f") And cmd.Length >= 2 AndAlso IsNumeric(cmd.Substring(1)) Then
						FHOut &= FontList(Val(cmd.Substring(1))).GetFHFontReference(pi)
					ElseIf cmd.StartsWith("fs") And cmd.Length >= 3 AndAlso IsNumeric(cmd.Substring(2)) Then
						'Font size
						If IsNumeric(cmd.Substring(2)) Then
							' \fs counts half-points, so \fs24 is passed as 12.
							FHOut &= DisplayFontSize(CInt(CDbl(cmd.Substring(2)) / 2), pi)
						End If
					ElseIf cmd.StartsWith("cf") And cmd.Length >= 3 AndAlso IsNumeric(cmd.Substring(2)) Then
						'Font colour. 
						Dim ColourRef As Integer = CInt(cmd.Substring(2))
						' Colour 0 is the auto colour, so it closes the colour tag instead of
						' looking up an entry.
						If ColourRef = 0 Then
							FHOut &= "</clr>"
						Else
							FHOut &= "<clr="""
							FHOut &= ColourTableList(ColourRef - 1)
							FHOut &= """>"
						End If
					ElseIf cmd.StartsWith("highlight") And cmd.Length >= 10 AndAlso IsNumeric(cmd.Substring(9)) Then
						'Highlight colour. 
						Dim ColourRef As Integer = CInt(cmd.Substring(9))
						' As with text colour, entry N of the table is at index N-1.
						If ColourRef = 0 Then
							FHOut &= "</hl>"
						Else
							'Change the highlight colour
							FHOut &= "<hl="""
							FHOut &= ColourTableList(ColourRef - 1)
							FHOut &= """>"
						End If
					ElseIf cmd.StartsWith("li") And cmd.Length >= 3 AndAlso IsNumeric(cmd.Substring(2)) Then
						'Indent level - we need to deal with the number of levels indent, but-
						'- we also need to deal with the tooltip and reversal ready for inside tables-
						'- this is stored in pi
						If IsNumeric(cmd.Substring(2)) Then
							' RTF indents are in twips and each 720 twips count as one level, so
							' \li1440 gives two levels, written later as ">>".
							pi.RecordIndentDefinition(CInt(cmd.Substring(2)) \ 720)
						End If

					ElseIf cmd.StartsWith("cellx") AndAlso pi.InsideTable Then
						'tables in RTF
						If pi.TableColumnCountCompleted And pi.CurrentTableDef <> "" And Not pi.TableInRow Then
							' A further row's \cellx run is compared with the stored one: a
							' different layout closes the table and restarts column counting,
							' while the same layout jumps CurrentPos past the whole run.
							Dim tableDef As String = GetTableDef(RTFText, CurrentPos - cmd.Length)
							If pi.CurrentTableDef <> tableDef Then
								pi.CurrentTableDef = tableDef
								FHOut &= "</table>" & vbCrLf
								pi.CurrentTableDef = ""
								pi.TableColumnCountCompleted = False
								pi.TableColumnCount = 0
							Else
								CurrentPos = tableDef.Length + (CurrentPos - cmd.Length) - 1
							End If
						End If

						' The first column writes its right edge and later columns write the
						' difference from the previous edge, which is each column's width.
						If Not pi.TableColumnCountCompleted Then
							If pi.CurrentTableDef = "" Then pi.CurrentTableDef = GetTableDef(RTFText, CurrentPos - cmd.Length)

							If IsNumeric(cmd.Substring(5)) Then
								Dim width As Integer = CInt(cmd.Substring(5))
								If pi.TableColumnCount = 0 Then
									FHOut &= "<table=""" & CStr(width)
								Else
									FHOut &= "|" & CStr(width - pi.TableColumnPreviousWidth)
								End If
								pi.TableColumnPreviousWidth = width
								pi.TableColumnCount += 1
							End If
						End If
					End If
				End If

				' Toggle tags apply at any level outside the font table; the open flags keep a
				' repeated \b or \b0 from writing a duplicate tag.
				Select Case cmd
					Case "b"
						If Not pi.BoldOpen Then
							FHOut &= "<b>"
							pi.BoldOpen = True
						End If
					Case "b0"
						If pi.BoldOpen Then
							FHOut &= "</b>"
							pi.BoldOpen = False
						End If
					Case "ul"
						If Not pi.UnderlineOpen Then
							FHOut &= "<u>"
							pi.UnderlineOpen = True
						End If
					Case "ulnone"
						If pi.UnderlineOpen Then
							FHOut &= "</u>"
							pi.UnderlineOpen = False
						End If
					Case "i"
						If Not pi.ItalicOpen Then
							FHOut &= "<i>"
							pi.ItalicOpen = True
						End If
					Case "i0"
						If pi.ItalicOpen Then
							FHOut &= "</i>"
							pi.ItalicOpen = False
						End If
					Case "strike"
						If Not pi.StrikeOpen Then
							FHOut &= "<s>"
							pi.StrikeOpen = True
						End If
					Case "strike0"
						If pi.StrikeOpen Then
							FHOut &= "</s>"
							pi.StrikeOpen = False
						End If

					' Splices any pending indent, alignment or bullet prefix in at the paragraph's
					' start, then records where the next paragraph or cell begins.
					Case "par"
						pi.DisplayFHParagraphIndentAlignBullet(pi.InsideTable, FHOut)
						FHOut &= vbCrLf
						If pi.InsideTable Then
							pi.CellRowStartPos = FHOut.Length
						Else
							pi.ParaRowStartPos = FHOut.Length
						End If

					' Inside a table, \pard followed directly by \intbl keeps the table open; any
					' other \pard closes it.
					Case "pard"
						pi.ClearParaCellDef(pi.InsideTable)
						If pi.InsideTable Then
							If CurrentPos <= RTFText.Length - 7 AndAlso RTFText.Substring(CurrentPos, 6) = "\intbl" Then Exit Select
							pi.InsideTable = False
							FHOut &= "</table>" & vbCrLf
						End If

					Case "trowd"
						pi.NewTableRowCheck(RTFText, FHOut, CurrentPos)

					' The cell gets its prefix, then a " | " separator, or " </row>" when \row
					' follows immediately, which also resets the cell definition.
					Case "cell"
						If Not pi.InsideTable Then Exit Select
						pi.DisplayFHParagraphIndentAlignBullet(True, FHOut)
						If CurrentPos <= RTFText.Length - 4 Then
							If RTFText.Substring(CurrentPos, 4) <> "\row" Then
								FHOut &= " | "
							Else
								FHOut &= " </row>" & vbCrLf
								pi.ClearParaCellDef(True)
								pi.TableInRow = False
							End If
						Else
							FHOut &= " | "
						End If
						pi.CellRowStartPos = FHOut.Length

					Case "intbl"
						pi.ClearParaCellDef(pi.InsideTable)
						If pi.InsideTable Then
							pi.CellRowStartPos = FHOut.Length
						Else
							pi.ParaRowStartPos = FHOut.Length
						End If
						' Close to the end of the text there is no room for more rows, so the
						' table tag is closed here.
						If pi.InsideTable AndAlso CurrentPos > RTFText.Length - 7 Then
							pi.InsideTable = False
							FHOut &= "</table>" & vbCrLf
						End If
						pi.TableInRow = True
						FHOut &= "<row> "
						pi.ClearParaCellDef(True)
						' Points one character back, before the trailing space of "<row> ", so a
						' cell prefix lands there.
						pi.CellRowStartPos = FHOut.Length - 1
					' Stores only the letter; left alignment is restored by the resets rather than
					' by \ql.
					Case "qc", "qr", "qj"
						pi.RecordAlignmentDefinition(cmd.Substring(1))

					' Changes this group's Parent, which is the value seen by the font groups
					' nested inside it.
					Case "fonttbl"
						Parent = "fonttbl"
					Case "colortbl"
						ProcessColourTable(RTFText, CurrentPos, pi)
					' A semicolon is not a delimiter when reading control words, so "\colortbl;"
					' arrives as one word.
					Case "colortbl;"
						ProcessColourTable(RTFText, CurrentPos, pi)
					Case "rtf1"
						Parent = "rtf1"

					' At level 2 this marks the current paragraph or cell as bulleted instead of
					' writing a character.
					Case "'b7"
						If Level = 2 Then pi.RecordBulletDefinition()
					' ProcessHyperLink consumes the field from CurrentPos and writes either a
					' record tag or a web tag.
					Case "fldinst"
						'hyperlinks
						pi.ProcessHyperLink(RTFText, FHOut, CurrentPos)
					Case "tab"
						If Level = 1 Then FHOut &= vbTab
				End Select
			End If
		Catch ex As Exception
			' A failure is reported in a dialog with the input, the partial output and the
			' position; ParseRTF then carries on from wherever CurrentPos was left.
			Dim errmessage As String = "**ParseCommand Error** " & vbCrLf
			errmessage &= "*RTFText*: " & RTFText & vbCrLf
			errmessage &= "*FH Out*: " & FHOut & vbCrLf
			errmessage &= "*CurrentPos*: " & CurrentPos.ToString & vbCrLf
			errmessage &= "==============================================" & vbCrLf
			errmessage &= "*Error*: " & ex.Message & vbCrLf & ex.StackTrace & vbCrLf
			Lanlevo_Sources_Functions.ImageViewerOnTopCheckBefore()
			frmErrorViewer.ShowDialog(errmessage, False)
			frmErrorViewer.Close()
			Lanlevo_Sources_Functions.ImageViewerOnTopCheckAfter()
		End Try

	End Sub

	''' <summary>
	''' CurrentPos is the index just after a backslash; returns the run of consecutive \cellxN words
	''' including the leading backslash, so "\cellx1000\cellx2000\pard" gives
	''' "\cellx1000\cellx2000".
	''' </summary>
	Private Function GetTableDef(ByVal RTFText As String, ByVal CurrentPos As Integer) As String
		Dim CellXPos As Integer = CurrentPos - 1
		Do While RTFText.Substring(CellXPos, 6) = "\cellx"
			CellXPos += 6
			Do While IsNumeric(RTFText.Substring(CellXPos, 1))
				CellXPos += 1
			Loop
		Loop
		Return RTFText.Substring(CurrentPos - 1, CellXPos - (CurrentPos - 1))
	End Function

	''' <summary>
	''' Parsing state for one conversion: which toggle and font tags are open, the current table
	''' layout, and separate paragraph and cell definitions. Keeping paragraph and cell definitions
	''' apart lets table cell formatting leave the surrounding paragraph alone.
	''' </summary>
	Private Class ParseInfo
		Public FontSet As Boolean = False
		Public FontOpen As Boolean = False
		Public CurrentFont As String = ""
		Public DefaultFont As String = ""
		''' <summary>
		''' Set from SizeInPoints and rounded to whole points on assignment.
		''' </summary>
		Public DefaultFontSize As Integer = 0
		Public FontSizeChanged As Boolean = False
		''' <summary>
		''' -1 until the first font size control word is seen.
		''' </summary>
		Public CurrentFontSize As Integer = -1
		Public UnderlineOpen As Boolean = False
		Public BoldOpen As Boolean = False
		Public ItalicOpen As Boolean = False
		Public StrikeOpen As Boolean = False
		Public CurrentAlignmentDefinition As String = "l"
		Public InsideTable As Boolean = False
		Public TableColumnCount As Integer = 0
		Public TableColumnCountCompleted As Boolean = False
		Public TableColumnPreviousWidth As Integer = 0
		Public TableInRow As Boolean = False
		Public TableAlign As String = "l"
		Public TableIndent As Integer = 0
		Public CurrentTableDef As String = ""
		Public ParaAlignDef As String = "l"
		Public ParaBulletDef As Boolean = False
		Public ParaIndentSize As Integer = 0
		''' <summary>
		''' Offset in FHOut where the pending paragraph prefix is inserted; -1 once it has been
		''' inserted.
		''' </summary>
		Public ParaRowStartPos As Integer = 0
		Public CellAlignDef As String = "l"
		Public CellBulletDef As Boolean = False
		Public CellIndentSize As Integer = 0
		''' <summary>
		''' Cell counterpart of ParaRowStartPos.
		''' </summary>
		Public CellRowStartPos As Integer = -1

		Public Sub New(ByVal DefFont As Font)
			CurrentFont = DefFont.Name.ToLower
			DefaultFont = CurrentFont
			DefaultFontSize = DefFont.SizeInPoints
		End Sub

		''' <summary>
		''' Resets only the cell set or only the paragraph set.
		''' </summary>
		Public Sub ClearParaCellDef(ByVal Cell As Boolean)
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

		Public Sub RecordAlignmentDefinition(ByVal Alignment As String)
			If InsideTable Then
				CellAlignDef = Alignment
			Else
				ParaAlignDef = Alignment
			End If
		End Sub

		Public Sub RecordBulletDefinition()
			If InsideTable Then
				CellBulletDef = True
			Else
				ParaBulletDef = True
			End If
		End Sub

		Public Sub RecordIndentDefinition(indentcount As Integer)
			If InsideTable Then
				CellIndentSize = indentcount
			Else
				ParaIndentSize = indentcount
			End If
		End Sub

		''' <summary>
		''' One "&gt;" per indent level.
		''' </summary>
		Private Function GetFHIndent(cell) As String
			Dim Output As String = ""
			For i As Integer = 1 To CInt(IIf(cell, CellIndentSize, ParaIndentSize))
				Output &= ">"
			Next
			Return Output
		End Function

		''' <summary>
		''' Left alignment writes nothing; other letters give an align tag.
		''' </summary>
		Private Function GetFHAlignment(cell) As String
			Dim align As String = CStr(IIf(cell, CellAlignDef, ParaAlignDef))
			Dim output As String
			If align = "l" Then
				output = ""
			Else
				output = "<align=""" & align & """>"
			End If
			Return output
		End Function

		Private Function GetFHBullet(cell) As String
			If IIf(cell, CellBulletDef, ParaBulletDef) = True Then
				Return "*"
			Else
				Return ""
			End If
		End Function

		''' <summary>
		''' Builds indent, alignment and bullet in that order and splices them in at the recorded
		''' start, for example "&gt;" &amp; "&lt;align="c"&gt;" &amp; "*". Insertion happens only
		''' while ParaRowStartPos is not -1, for cells as well as paragraphs.
		''' </summary>
		Public Sub DisplayFHParagraphIndentAlignBullet(cell As Boolean, ByRef FHOut As String)
			If ParaRowStartPos > -1 Then
				Dim FHString As String = GetFHIndent(cell) & GetFHAlignment(cell) & GetFHBullet(cell)
				If FHString <> "" Then
					If cell Then
						FHOut = FHOut.Substring(0, CellRowStartPos) & FHString & FHOut.Substring(CellRowStartPos)
						CellRowStartPos = -1
					Else
						FHOut = FHOut.Substring(0, ParaRowStartPos) & FHString & FHOut.Substring(ParaRowStartPos)
						ParaRowStartPos = -1
					End If
				End If
			End If
		End Sub

		''' <summary>
		''' pos starts after \trowd. Row properties are read up to a space, line break or "\c",
		''' which begins the cell words. \trqX gives the alignment letter and \trleftN gives whole
		''' indent levels.
		''' </summary>
		Public Sub NewTableRowCheck(ByRef RTFText As String, ByRef FHOut As String, ByRef pos As Integer)
			Dim Align As String = "l"
			Dim Indent As Integer = 0
			Dim NewTable As Boolean
			Dim IndentString As String

			Do While RTFText.Substring(pos, 1) <> " " And RTFText.Substring(pos, 1) <> vbCr And RTFText.Substring(pos, 1) <> vbLf And RTFText.Substring(pos, 2) <> "\c"
				If RTFText.Substring(pos, 4) = "\trq" Then
					Align = RTFText.Substring(pos + 4, 1)
					pos += 5
				ElseIf RTFText.Substring(pos, 7) = "\trleft" Then
					IndentString = ""
					pos += 7
					Do While IsNumeric(RTFText.Substring(pos, 1)) Or RTFText.Substring(pos, 1) = "-"
						IndentString &= RTFText.Substring(pos, 1)
						pos += 1
					Loop
					' Integer division truncates toward zero, so -108 gives 0 and 1440 gives 2.
					Indent = CInt(IndentString) \ 720
				Else
					pos += 1
				End If
			Loop

			' Skips the delimiter unless the scan stopped at the start of a cell word.
			If RTFText.Substring(pos, 2) <> "\c" Then
				pos += 1
			End If
			' A table already open is closed and restarted only when alignment or indent change;
			' rows with the same layout continue it.
			NewTable = False
			If InsideTable Then
				If TableAlign <> Align Or TableIndent <> Indent Then
					FHOut &= "</table>" & vbCrLf
					NewTable = True
				End If
			Else
				NewTable = True

			End If
			If NewTable Then
				TableAlign = Align
				TableIndent = Indent
				ClearParaCellDef(False)
				InsideTable = True
				TableColumnCount = 0
				TableColumnCountCompleted = False
				For i As Integer = 1 To TableIndent
					FHOut &= ">"
				Next
				If TableAlign <> "l" Then
					FHOut &= "<align=""" & TableAlign & """>"
				End If
			End If
		End Sub

		Public Sub ProcessHyperLink(ByRef RTFText As String, ByRef FHOut As String, ByRef pos As Integer)
			Dim BraceNumber As Integer = 0
			Dim cmd As Boolean = False
			Dim cmdclosed As Boolean = False
			Dim Link As String = ""
			Dim Display As Boolean = False
			Dim DisplayClosed As Boolean = False
			Dim DisplayedName As String = ""
			Dim SpecialCommand As Boolean

			Do While pos < RTFText.Length
				If Not cmd AndAlso RTFText.Substring(pos, 10) = "HYPERLINK " Then
					pos += 10
					cmd = True
				End If
				' The control words at the start of the display group are skipped up to the first
				' space.
				If Not SpecialCommand AndAlso cmdclosed And Not Display AndAlso RTFText.Substring(pos, 9) = "\fldrslt{" Then
					BraceNumber += 1
					pos += 9
					If RTFText.Substring(pos, 1) = "\" And Char.IsLetter(CChar(RTFText.Substring(pos + 1, 1))) Then
						Do While RTFText.Substring(pos, 1) <> " "
							pos += 1
						Loop
					End If
					Display = True
				End If

				If cmd And Not cmdclosed And RTFText.Substring(pos, 1) = "}" Then
					cmdclosed = True
					pos += 1
					SpecialCommand = False
					BraceNumber -= 1
				ElseIf Display And Not DisplayClosed And RTFText.Substring(pos, 1) = "\" And Not SpecialCommand And RTFText.Substring(pos + 1, 1) = "\" Then
					SpecialCommand = False
					DisplayedName &= RTFText.Substring(pos, 1)
					pos += 2
				ElseIf Display And Not DisplayClosed And RTFText.Substring(pos, 1) = "}" Then
					DisplayClosed = True
					pos += 1
					BraceNumber -= 1
				ElseIf RTFText.Substring(pos, 1) = "\" And Not SpecialCommand Then
					SpecialCommand = True
					pos += 1
				ElseIf RTFText.Substring(pos, 1) = "{" And Not SpecialCommand Then
					BraceNumber += 1
					pos += 1
				ElseIf RTFText.Substring(pos, 1) = "}" And Not SpecialCommand Then
					BraceNumber -= 1
					pos += 1
				ElseIf SpecialCommand And RTFText.Substring(pos, 1) = " " Then
					SpecialCommand = False
					pos += 1
				ElseIf SpecialCommand And RTFText.Substring(pos, 1) = "'" And Display And Not DisplayClosed Then
					SpecialCommand = False
					pos += 1
					If Uri.IsHexDigit(CChar(RTFText.Substring(pos, 1))) And Uri.IsHexDigit(CChar(RTFText.Substring(pos + 1, 1))) Then
						Dim c2 As Char = Convert.ToChar(Convert.ToInt16(RTFText.Substring(pos, 2), 16))
						DisplayedName &= c2
						pos += 2
					End If

				ElseIf Not SpecialCommand Then
					SpecialCommand = False
					' Plain characters go to Link until its group closes, then to DisplayedName
					' while the display group is open; anything else is skipped.
					If cmd And Not cmdclosed Then
						Link &= RTFText.Substring(pos, 1)
					ElseIf Display And Not DisplayClosed Then
						DisplayedName &= RTFText.Substring(pos, 1)
					End If
					pos += 1
				Else
					pos += 1
				End If

				If BraceNumber = 0 And DisplayClosed Then Exit Do
			Loop

			'Remove quotes before processing and trim
			Link = Link.Trim.Trim(New Char() {""""c})
			' The surrounding quotes of the target were removed, so a target and display text that
			' look alike can be compared.
			DisplayedName = DisplayedName.Trim

			If Link.StartsWith("rec:") Then
				' A rec: link writes a record tag only for a numeric id or one of the three listed
				' tokens; any other rec: target writes nothing.
				If IsNumeric(Link.Substring(4)) OrElse Link.Substring(4) = "@INDM1@" Or Link.Substring(4) = "@INDFT@" Or Link.Substring(4) = "@INDMT@" Then
					FHOut &= "<rec="
					FHOut &= Link.Substring(4)
					FHOut &= ",""" & AncestralSourcesGlobals.AutoTextFunctions.EscapeFunctionString(DisplayedName, True) & """,text>"
				End If
			ElseIf Link = DisplayedName Then
				' When the display text equals the target, only the target is written.
				FHOut &= "<web=""" & AncestralSourcesGlobals.AutoTextFunctions.EscapeFunctionString(Link, True) & """>"
			ElseIf Link.Length >= 2 AndAlso Link.ToLower = DisplayedName.ToLower AndAlso Not Link.Substring(0, 1) = DisplayedName.Substring(0, 1) AndAlso Link.Substring(1) = DisplayedName.Substring(1) Then
				' When the two differ only in the case of the first letter, the display form is
				' used as the single argument.
				FHOut &= "<web=""" & AncestralSourcesGlobals.AutoTextFunctions.EscapeFunctionString(DisplayedName, True) & """>"
			Else
				' Otherwise both target and display text are written, each escaped.
				FHOut &= "<web=""" & AncestralSourcesGlobals.AutoTextFunctions.EscapeFunctionString(Link, True) & """,""" & AncestralSourcesGlobals.AutoTextFunctions.EscapeFunctionString(DisplayedName, True) & """>"
			End If
		End Sub
	End Class


	''' <summary>
	''' One font table entry; the family and charset are stored without their RTF prefixes.
	''' </summary>
	Private Class FontInfo
		Public FontName As String = ""
		Public FontFamily As String = ""
		Public CharSet As String = ""

		''' <summary>
		''' Drops the leading "f", so "fswiss" is stored as "swiss".
		''' </summary>
		Public Sub SetFamily(s As String)
			FontFamily = s.Substring(1)
		End Sub

		''' <summary>
		''' Drops "fcharset", so "fcharset0" is stored as "0".
		''' </summary>
		Public Sub SetCharSet(s As String)
			CharSet = s.Substring(8)
		End Sub

		Public Sub SetFontName(s As String)
			FontName = s.Trim
			' The lookup uses the untrimmed, lower-cased name; a name missing from the table gives
			' CInt(Nothing) = 0, which leaves the family unchanged.
			Select Case CInt(_FontHashTable(s.ToLower))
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
		''' Any open font tag is closed first; a new tag opens only when this font differs from both
		''' the current and default fonts, so switching back to the default writes only
		''' "&lt;/font&gt;". Arial with family "swiss" and charset 0 gives
		''' &lt;font="Arial","swiss",0&gt;.
		''' </summary>
		Public Function GetFHFontReference(ByRef pi As ParseInfo)
			Dim output As String = ""
			If pi.FontOpen Then
				output = "</font>"
				pi.FontOpen = False
			End If

			If pi.CurrentFont <> FontName.ToLower And pi.DefaultFont <> FontName.ToLower Then
				output &= "<font=""" & FontName & """"
				If FontFamily <> "nil" Then
					' Sets the stored charset to "0" when it was empty, so later references to
					' this font also show 0.
					If CharSet = "" Then CharSet = "0"
					output &= ",""" & FontFamily & """," & CharSet & ">"
				ElseIf CharSet <> "" Then
					output &= ",," & CharSet & ">"
				Else
					output &= ">"
				End If
				pi.FontOpen = True
			End If

			Return output
		End Function
	End Class

End Class
