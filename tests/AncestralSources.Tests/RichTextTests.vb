Imports System.Drawing
Imports System.Reflection

''' <summary>
''' The rich text source editor (ASRichText, as frmNoteText shows it with its toolbar) and its
''' conversion to the GEDCOM markup of rich source text and back.
''' </summary>
Public Class RichTextTests

    ''' <summary>
    ''' The editor with its toolbar on a window of its own, set up as frmNoteText sets it up, with
    ''' the font families loaded as frmMain_Load loads them.
    ''' </summary>
    Private Shared Function ShowEditor(Host As Form) As ASRichText
        LoadStartUpObjects()
        LoadFonts()
        Dim Editor As New ASRichText With {.FontRTF = New Font("Tahoma", 10, GraphicsUnit.Point), .ShowToolbar = True, .Dock = DockStyle.Fill}
        Host.Controls.Add(Editor)
        Host.Show()
        Application.DoEvents()
        Return Editor
    End Function

    Private Shared Function Box(Editor As ASRichText) As RichTextBox
        Return Member(Editor, "rtfSource")
    End Function

    Private Shared Sub SelectWord(Editor As ASRichText, Word As String)
        Box(Editor).Select(Box(Editor).Text.IndexOf(Word), Word.Length)
    End Sub

    <Fact>
    Public Sub BoldItalicAFontAndAColourBecomeTheMarkupAndComeBack()
        Using Host As New Form
            Dim Editor As ASRichText = ShowEditor(Host)
            Editor.TextPlain = "Will of John bold and italic of Preston end"
            Assert.Equal("Will of John bold and italic of Preston end", Box(Editor).Text.TrimEnd)

            SelectWord(Editor, "bold")
            CType(Member(Editor, "tsbBold"), ToolStripButton).PerformClick()
            SelectWord(Editor, "italic")
            CType(Member(Editor, "tsbItalics"), ToolStripButton).PerformClick()
            SelectWord(Editor, "end")
            Dim Fonts As ComboBox = Member(Editor, "cmbFontList")
            Dim Serif As String = Fonts.Items.Cast(Of String).First(Function(Name) Name.ToLower.Contains("serif"))
            Fonts.SelectedItem = Serif
            ' Red is chosen in the colour dialog.
            SelectWord(Editor, "end")
            Using Ticker As New Timer With {.Interval = 100}
                AddHandler Ticker.Tick, Sub()
                                            For Each Dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(F) F IsNot Host AndAlso F.Visible).ToList
                                                CType(Member(Editor, "ColFont"), ColorDialog).Color = Color.Red
                                                Dialog.Close()
                                            Next
                                        End Sub
                Ticker.Start()
                CType(Member(Editor, "tsbTextColour"), ToolStripButton).PerformClick()
            End Using

            Dim Markup As String = Editor.GetGedcomText.TrimEnd
            ' Formatting still on at the end of the text is not closed.
            Assert.Equal("Will of John <b>bold</b> and <i>italic</i> of Preston <font=""" & Serif & """,""roman"",0><clr=""FF0000"">end", Markup)

            ' Reopened, the markup gives the same formatting back. (Mono's RichTextBox reads a run of
            ' one character without its formatting, so the text keeps longer runs.)
            Editor.TextPlain = ""
            Editor.TextPlain = Markup
            Assert.Equal("Will of John bold and italic of Preston end", Box(Editor).Text.TrimEnd)
            Assert.Equal(Markup, Editor.GetGedcomText.TrimEnd)
        End Using
    End Sub

    ''' <summary>
    ''' Runs one table command on the table in Markup whose cell holds the caret marker, the way the
    ''' table menu does: a TableEditInfo reads the table, then the command rewrites it. Mono's
    ''' RichTextBox keeps no table (it drops \trowd, \cell and \row when it reads RTF), so the table
    ''' markup that the converter makes from a Windows box is put in front of what the (empty) box
    ''' holds. Returns the text as the command left it.
    ''' </summary>
    Private Shared Function TableCommand(Editor As ASRichText, Markup As String, Command As String, ParamArray Args() As Object) As String
        Box(Editor).Clear()
        Dim InfoType As Type = GetType(ASRichText).GetNestedType("TableEditInfo", BindingFlags.NonPublic)
        Dim Info As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(InfoType)
        For Each Name As String In {"rowlist", "rowendlist"}
            InfoType.GetField(Name, Flags).SetValue(Info, Activator.CreateInstance(InfoType.GetField(Name, Flags).FieldType))
        Next
        InfoType.GetField("DefaultFontVal", Flags).SetValue(Info, Editor.FontRTF)
        InfoType.GetField("RTFNormalcontrol", Flags).SetValue(Info, Box(Editor))
        InfoType.GetField("RTFHiddencontrol", Flags).SetValue(Info, Member(Editor, "rtfHidden"))
        InfoType.GetField("_FontHashTable", Flags).SetValue(Info, FontHashTable)
        InfoType.GetField("FHOut", Flags).SetValue(Info, Markup)
        InfoType.GetMethod("TableRowColumn", Flags).Invoke(Info, Nothing)
        InfoType.GetMethod(Command, Flags).Invoke(Info, Args)
        Dim Result As String = InfoType.GetField("FHOut", Flags).GetValue(Info)
        ' The empty box adds only the marker that TableRowColumn types into it.
        Return Result.Substring(0, Result.LastIndexOf(InfoType.GetField("SpecialMarker").GetValue(Nothing)))
    End Function

    <Fact>
    Public Sub AColumnIsInsertedMovedAndDeletedInEveryRow()
        Using Host As New Form
            Dim Editor As ASRichText = ShowEditor(Host)
            Dim Marker As String = "##xxx#G#xxx##"
            Dim Table As String = "Will<table=""1000|2000""><row>a|b" & Marker & "</row>" & vbCrLf & "<row>c|d</row>" & vbCrLf & "<row>e|f</row>" & vbCrLf & "</table>"

            ' A new column right of "b", then "b" moved one column left and deleted.
            Table = TableCommand(Editor, Table, "Insertcolumn", True, 1)
            Assert.Equal("Will<table=""1000|2000|2000""><row>a|b" & Marker & "| </row>" & vbCrLf & "<row>c|d| </row>" & vbCrLf & "<row>e|f| </row>" & vbCrLf & "</table>", Table)
            Table = TableCommand(Editor, Table, "MoveColumn", False)
            Assert.Equal("Will<table=""2000|1000|2000""><row>b" & Marker & "|a| </row>" & vbCrLf & "<row>d|c| </row>" & vbCrLf & "<row>f|e| </row>" & vbCrLf & "</table>", Table)
            Table = TableCommand(Editor, Table, "DeleteColumn")
            Assert.Equal("Will<table=""1000|2000""><row>a| </row>" & vbCrLf & "<row>c| </row>" & vbCrLf & "<row>e| </row>" & vbCrLf & "</table>", Table.Replace(Marker, ""))
        End Using
    End Sub

    <Fact>
    Public Sub DeletingTheOnlyColumnRemovesTheTableAndMovedCellsKeepTheirFormatting()
        Using Host As New Form
            Dim Editor As ASRichText = ShowEditor(Host)
            Dim Marker As String = "##xxx#G#xxx##"
            Dim Result As String = TableCommand(Editor, "Will<table=""1000""><row>a" & Marker & "</row>" & vbCrLf & "<row>b</row></table>End", "DeleteColumn")
            Assert.Equal("Will" & Marker & "End", Result)

            ' The bold that starts in "a" is still open when "b" moves in front of it.
            Result = TableCommand(Editor, "<table=""1000|1000""><row><b>a|b" & Marker & "</row></table>", "MoveColumn", False)
            Assert.Equal("<table=""1000|1000""><row><b>b" & Marker & "|<b>a</row></table>", Result)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptyTextStartsOnTheFirstLineAndAColourKeepsItsNumber()
        Using Host As New Form
            Dim Editor As ASRichText = ShowEditor(Host)
            ' Mono reads the \par that closes an empty text as a line of its own.
            Editor.TextPlain = ""
            Box(Editor).SelectedText = "x"
            Assert.Equal("x", Editor.GetGedcomText.TrimEnd)

            ' Mono writes colour 0 out in its colour table, where Windows leaves it empty.
            Editor.TextPlain = "plain <clr=""00FF00"">green"
            Assert.Contains("{\colortbl \red0\green0\blue0;\red0\green255\blue0;}", Editor.TextRTF)
            Assert.Equal("plain <clr=""00FF00"">green", Editor.GetGedcomText.TrimEnd)
        End Using
    End Sub

    <Fact>
    Public Sub AWebLinkWithoutItsEndKeepsTheTextAndAnAddressAtTheEndIsLinkedWhole()
        Using Host As New Form
            Dim Editor As ASRichText = ShowEditor(Host)
            Editor.TextPlain = "see <web=""example.org"" here"
            ' (Mono's RichTextBox shows no link text.)
            Assert.Matches("^see (example.org)? here$", Box(Editor).Text.TrimEnd)

            Dim Text As String = "see www. or www.example.org"
            Call New clsRTFtoGedcomHandler(Editor.FontRTF, Editor, New Hashtable).ConvertURLs(Text)
            Assert.Equal("see www. or <web=""www.example.org"">", Text)
        End Using
    End Sub

End Class
