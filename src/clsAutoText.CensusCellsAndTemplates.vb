' Turns census grids into table markup for the autotext engine and answers per-cell keyword
' lookups, reading either the main form's census grid or a source-convert form's grid. On the main
' form the column layout comes from the current census definition and name cells can be rewritten
' to a suggested married name. On a convert form, grid row 0 holds the headings and later rows
' hold data. The nested types hold an autotext template, a node in the keyword tree that dotted
' keywords are resolved against, the state carried through one autotext run (variables and a stack
' of nested loops), and the first error met during that run.
Imports System.Text.RegularExpressions

Partial Public Class clsAutoText

    ''' <summary>
    ''' Returns the text of main-grid cell (column i, row j) ready for output; a position outside
    ''' the grid returns an empty string with no quoting. Name cells may be replaced by a married
    ''' name and wrapped in a record link, and place-of-birth cells may be tidied, shortened and
    ''' reversed according to options. The result is then either escaped with a leading space (RTF)
    ''' or wrapped in the option quote character.
    ''' </summary>
    Private Function AutoTextCensusGetCellValue(i As Integer, j As Integer, ByRef AutoTextExecuteValues As clsAutoTextExecuteValues) As Object
        Dim CellValue As String = ""
        ' i is checked against the column count and j against the row count, because the grid
        ' indexer below takes the column first and the row second.
        If i >= 0 And j >= 0 And i <= My.Forms.frmMain.GrdCensus.ColumnCount - 1 And j <= My.Forms.frmMain.GrdCensus.RowCount - 1 Then
            Dim EscapeRequired As Boolean = True
            CellValue = CStr(My.Forms.frmMain.GrdCensus(i, j).Value)
            If AncestralSourcesGlobals.CurrentCensus.ReturnCensusColumnDetails(i).Column = modSourceCensusRoutines.EnumCensusColumns.cName Then
                ' CensusIndividuals is indexed by grid row, so a row with no matching entry keeps
                ' its plain grid text.
                If modSourceCensusRoutines.CensusIndividuals.Count - 1 >= j Then
                    Dim Individual As modSourceCensusRoutines.CensusIndividual = modSourceCensusRoutines.CensusIndividuals(j)
                    ' An ID of -1 means the row is not linked to an individual, so neither the
                    ' married-name step nor the link is applied.
                    If Individual.ID <> -1 Then
                        If AncestralSourcesGlobals.GL.GetIndividualGender(Individual.ID) = "F" Then
                            Dim MarriedOrWidowed As Boolean = True
                            ' If the census has no marriage-condition column (-1), the woman is
                            ' treated as married or widowed and a married name is still suggested.
                            Dim MarriageConditionColumn As Integer = AncestralSourcesGlobals.CurrentCensus.CensusColumnsContain(modSourceCensusRoutines.EnumCensusColumns.cMarriageCondition)
                            If MarriageConditionColumn > -1 Then
                                Dim MarriageCondition As String = UCase(My.Forms.frmMain.GrdCensus(MarriageConditionColumn, j).Value)
                                ' Upper-casing first makes the test case-insensitive: "Mar"
                                ' becomes "MAR" and passes, "Wid" passes, while "S" or "Unm" sets
                                ' MarriedOrWidowed to False and keeps the name as entered.
                                If Not (MarriageCondition = "M" Or MarriageCondition.StartsWith("MAR") Or MarriageCondition = "W" Or MarriageCondition.StartsWith("WID") Or MarriageCondition.StartsWith("WD")) Then
                                    MarriedOrWidowed = False
                                End If
                            End If
                            ' The married name is only suggested when the census date text can be
                            ' normalised to a standard GEDCOM date, because that normalised date
                            ' is passed to SuggestMarriedName.
                            If MarriedOrWidowed AndAlso ModDates.TryNormaliseToStandardGEDCOMDate(My.Forms.frmMain.txtcensusdate.Text, False) Then
                                CellValue = AncestralSourcesGlobals.GL.SuggestMarriedName(Individual.ID, ModDates.NormaliseToStandardGEDCOMDate(My.Forms.frmMain.txtcensusdate.Text), AutoTextExecuteValues.CensusAllSelectedIDs, AncestralSourcesGlobals.CurrentCensus.ReturnCensusColumnDetails(i).Format)
                            End If
                        End If
                        If AutoTextExecuteValues.OptionLinkIndividual Then
                            ' Example: individual 42 with the name Mary Smith becomes
                            ' <rec=42,"Mary Smith",text>. The name inside the quotes goes through
                            ' EscapeFunctionString, so the later escape step is turned off to
                            ' avoid escaping the markup itself.
                            CellValue = "<rec=" & Individual.ID.ToString & ",""" & EscapeFunctionString(CellValue, AutoTextExecuteValues.RTF) & """,text>"
                            EscapeRequired = False
                        End If
                    End If
                End If
            ElseIf AncestralSourcesGlobals.CurrentCensus.ReturnCensusColumnDetails(i).Column = modSourceCensusRoutines.EnumCensusColumns.cPlaceOfBirth And CellValue IsNot Nothing Then
                ' The three place options are applied in sequence, so shortening works on the
                ' tidied text and reversing works on the shortened text.
                If AncestralSourcesGlobals.Opt.GetBooleanValue("AutoTextPlaceTidy", "00") Then
                    Lanlevo_Sources_Functions.PlaceAddressTidy(CellValue)
                End If
                If AncestralSourcesGlobals.Opt.GetBooleanValue("CensusWhereBornShorten", "01") Then
                    CellValue = Lanlevo_Sources_Functions.GetMediumPlaceAddress(CellValue)
                End If
                If AncestralSourcesGlobals.Opt.GetBooleanValue("CensusWhereBornReverse", "01") Then
                    CellValue = Lanlevo_Sources_Functions.GetReversePlaceAddress(CellValue)
                End If
            End If
            If AutoTextExecuteValues.RTF Then
                ' In RTF output each value gets a leading space and is escaped, except link markup
                ' built above, which already escaped its inner text.
                CellValue = " " & IIf(EscapeRequired, EscapeString(CellValue, True), CellValue)
            Else
                ' Outside RTF the value is wrapped in the quote character, including any link
                ' markup built above.
                CellValue = AutoTextExecuteValues.OptionQuoteChar & CellValue & AutoTextExecuteValues.OptionQuoteChar
            End If
        End If
        Return CellValue
    End Function

    ''' <summary>
    ''' Builds a complete table in autotext markup from the convert form's grid. It writes a
    ''' &lt;table="..."&gt; opener listing column widths separated by "|", then a heading row taken
    ''' from grid row 0, then one &lt;row&gt; per data row with cells separated by " |". Heading and
    ''' body can have their own font size and colour tags, which are closed after the rows they
    ''' cover.
    ''' </summary>
    Public Function AutoTextCensusConvert(SourceConvertForm As frmSourceConvert) As String
        Dim LinkIndividuals As Boolean = AncestralSourcesGlobals.Opt.GetBooleanValue("RTFLinkIndividuals", "00")
        ' -1 matches no column index, so names are only turned into record links when the
        ' RTFLinkIndividuals option is on.
        Dim NameColumn As Integer = -1
        If LinkIndividuals Then
            NameColumn = SourceConvertForm.GetNameColumn()
        End If
        Dim Result As String = ""
        Dim HeadingRow As String = "<row> "
        Dim FontSizeSet As Boolean = False
        Dim FontColourSet As Boolean = False

        If AncestralSourcesGlobals.Opt.GetIntegerValue("RTFFontSizeHeading", "01") <> 0 Then
            ' A positive size gets an explicit "+": 2 gives <fs="+2"> and -1 gives <fs="-1">. A
            ' size of 0 adds no tag at all.
            HeadingRow &= "<fs=""" & IIf(AncestralSourcesGlobals.Opt.GetIntegerValue("RTFFontSizeHeading", "01") > 0, "+", "") & AncestralSourcesGlobals.Opt.GetIntegerValue("RTFFontSizeHeading", "01").ToString & """>"
            ' The flags record which tags were opened, so the last heading cell closes only those.
            FontSizeSet = True
        End If
        If AncestralSourcesGlobals.Opt.GetStringValue("RTFFontColourHeading", "01") <> "" Then
            HeadingRow &= "<clr=""" & AncestralSourcesGlobals.Opt.GetStringValue("RTFFontColourHeading", "01") & """>"
            FontColourSet = True
        End If

        Result = "<table="""
        AncestralSourcesGlobals.Opt.GetBooleanValue("RTFFullTitle", "01")
        Dim GridAdjustment As Decimal = 100
        Dim GridAdjustmentText As String = AncestralSourcesGlobals.Opt.GetStringValue("GridAdjustmentPercent", "01")
        If IsNumeric(GridAdjustmentText) Then
            ' Example: an option value of "10" gives (100 + 10) / 100 = 1.1, so a 100-pixel column
            ' is written as 100 * 18 * 1.1 = 1980.
            GridAdjustment = (GridAdjustment + CDec(GridAdjustmentText)) / 100
        End If
        Dim BlankLine As String = ""
        If AncestralSourcesGlobals.Opt.GetBooleanValue("AutoTextBlankLine", "01") Then
            ' When the AutoTextBlankLine option is on, a line break follows each heading cell's
            ' text.
            BlankLine = vbCrLf
        End If

        For Column As Integer = 0 To SourceConvertForm.GrdCensus.ColumnCount - 1
            ' Each column adds its scaled width; after the last column the quoted width list is
            ' closed with "> and a line break.
            Result &= Convert.ToInt32(SourceConvertForm.GrdCensus.Columns(Column).Width * 18 * GridAdjustment) & IIf(Column < SourceConvertForm.GrdCensus.ColumnCount - 1, "|", """>" & vbCrLf)
            ' Headings are read from grid row 0 and joined with " | "; the last heading closes any
            ' heading font tags before </row>.
            HeadingRow &= EscapeString(CStr(SourceConvertForm.GrdCensus(Column, 0).Value), True) & BlankLine & IIf(Column < SourceConvertForm.GrdCensus.ColumnCount - 1, " | ", IIf(FontSizeSet, "</fs>", "") & IIf(FontColourSet, "</clr>", "") & " </row>" & vbCrLf)
        Next
        Result &= HeadingRow

        ' The flags are reused to track the body tags, which stay open until after </table>.
        FontSizeSet = False
        FontColourSet = False
        ' Body font tags are only written when the grid has more rows than the heading row.
        If SourceConvertForm.GrdCensus.Rows.Count > 1 Then
            If AncestralSourcesGlobals.Opt.GetIntegerValue("RTFFontSize", "01") <> 0 Then
                Result &= "<fs=""" & IIf(AncestralSourcesGlobals.Opt.GetIntegerValue("RTFFontSize", "01") > 0, "+", "") & AncestralSourcesGlobals.Opt.GetIntegerValue("RTFFontSize", "01").ToString & """>"
                FontSizeSet = True
            End If
            If AncestralSourcesGlobals.Opt.GetStringValue("RTFFontColour", "01") <> "" Then
                Result &= "<clr=""" & AncestralSourcesGlobals.Opt.GetStringValue("RTFFontColour", "01") & """>"
                FontColourSet = True
            End If
        End If

        ' Starts at 1 because row 0 holds the headings; the grid's placeholder new row is skipped.
        For Row As Integer = 1 To SourceConvertForm.GrdCensus.Rows.Count - 1
            If Not SourceConvertForm.GrdCensus.Rows(Row).IsNewRow Then
                Result &= "<row>"
                For Column As Integer = 0 To SourceConvertForm.GrdCensus.Columns.Count - 1
                    Dim EscapeRequired As Boolean = True
                    Dim CellText As String = Lanlevo_Sources_Functions.IsNullString(SourceConvertForm.GrdCensus(Column, Row).Value).Trim
                    If NameColumn = Column Then
                        Dim IndividualID As Long = SourceConvertForm.GetIndividualID(Row)
                        ' A link is only made when the row resolves to an individual (ID above -1)
                        ' and the name cell is not blank, so blank names are written as empty
                        ' cells.
                        If IndividualID > -1 And CellText <> "" Then
                            CellText = "<rec=" & IndividualID.ToString & ",""" & EscapeFunctionString(CellText, True) & """,text>"
                            EscapeRequired = False
                        End If
                    End If
                    ' Each cell is preceded by a space; two cells A and B give "<row> A | B
                    ' </row>" followed by a line break.
                    Result &= " " & IIf(EscapeRequired, EscapeString(CellText, True), CellText) & IIf(Column < SourceConvertForm.GrdCensus.ColumnCount - 1, " |", " </row>" & vbCrLf)
                Next
            End If
        Next
        Result &= "</table>" & vbCrLf
        If FontSizeSet Then
            Result &= "</fs>"
        End If
        If FontColourSet Then
            Result &= "</clr>"
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Resolves a cell keyword (HEADING.SHORT, HEADING.LONG, TYPE, VALUE or WIDTH in Keyword2Value)
    ''' for a 1-based Column and Row. Any other keyword, or a column outside 1..ColumnCount, gives
    ''' an empty string. The main census grid and the convert grid are handled in separate branches
    ''' because they lay out headings differently.
    ''' </summary>
    Private Function AutoTextCell(ByRef AutoTextExecuteValues As clsAutoTextExecuteValues, Column As Integer, Row As Integer, Keyword2Value As String, Keyword3Value As String, SourceTemplateField As Boolean) As String
        If Not AutoTextExecuteValues.SourceConvert Then
            If Column > 0 And My.Forms.frmMain.GrdCensus.ColumnCount > 0 AndAlso Column <= My.Forms.frmMain.GrdCensus.ColumnCount Then
                Column -= 1
                ' Both indexes become 0-based here because the main grid keeps its headings in the
                ' census definition, not in a grid row, so Row 1 is grid row 0.
                Row -= 1
                Dim ColumnDetails As modSourceCensusRoutines.strucCensusColumns = AncestralSourcesGlobals.CurrentCensus.ReturnCensusColumnDetails(Column)
                Select Case Keyword2Value
                    Case "HEADING.SHORT"
                        Return ColumnDetails.ShortTitle
                    Case "HEADING.LONG"
                        Return ColumnDetails.FullTitle
                    Case "TYPE"
                        ' Returns the enum member name, for example "cName".
                        Return ColumnDetails.Column.ToString
                    Case "VALUE"
                        ' The value goes through the same quoting and escaping as other census
                        ' cells; Trim removes the leading space added for RTF.
                        Return AutoTextCensusGetCellValue(Column, Row, AutoTextExecuteValues).Trim()
                    Case "WIDTH"
                        ' Uses a factor of 17 with the run's GridAdjustmentPercent, while the
                        ' convert-grid branch and AutoTextCensusConvert use 18.
                        Return CStr(Convert.ToInt32(My.Forms.frmMain.GrdCensus.Columns(Column).Width * 17 * AutoTextExecuteValues.GridAdjustmentPercent))
                End Select
            End If
        Else
            ' CallingForm is cast to frmSourceConvert in every branch, so this path needs a
            ' convert form as the caller.
            If Column > 0 And CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).GrdCensus.ColumnCount > 0 AndAlso Column <= CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).GrdCensus.ColumnCount Then
                ' Only the column is made 0-based: convert-grid row 0 holds the headings, so Row 1
                ' already points at the first data row.
                Column -= 1
                Dim NameColumn As Integer = CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).GetNameColumn()
                Select Case Keyword2Value
                    Case "HEADING.SHORT"
                        ' The convert grid has one heading per column, so the short and long
                        ' headings both return grid row 0.
                        Return CStr(CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).GrdCensus(Column, 0).Value)
                    Case "HEADING.LONG"
                        Return CStr(CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).GrdCensus(Column, 0).Value)
                    Case "TYPE"
                        ' Returns the same names as the census column enum so templates can test
                        ' TYPE the same way for both grids.
                        If NameColumn = Column Then
                            Return "cName"
                        Else
                            Return "cGeneric"
                        End If
                    Case "VALUE"
                        Dim CellText As String = Lanlevo_Sources_Functions.IsNullString(CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).GrdCensus(Column, Row).Value).Trim
                        ' A link is added only when linking is enabled, output is RTF and this is
                        ' the name column; otherwise the trimmed text is returned without escaping
                        ' or quoting.
                        If AutoTextExecuteValues.OptionLinkIndividual And AutoTextExecuteValues.RTF And Column = NameColumn Then
                            Dim IndividualID As Long = CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).GetIndividualID(Row)
                            If IndividualID > -1 And CellText <> "" Then
                                CellText = "<rec=" & IndividualID.ToString & ",""" & EscapeFunctionString(CellText, True) & """,text>"
                            End If
                        End If
                        Return CellText
                    Case "WIDTH"
                        Return CStr(Convert.ToInt32(CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).GrdCensus.Columns(Column).Width * 18 * AutoTextExecuteValues.GridAdjustmentPercent))
                End Select
            End If
        End If
        Return ""
    End Function

    ''' <summary>
    ''' One autotext template with its title, body text and flags. ToString returns Title, so a list
    ''' showing these objects displays the title.
    ''' </summary>
    Public Class clsAutoTextTemplate
        Public SourceType As String = ""
        Public Title As String = ""
        Public TitlePrevious As String = ""
        Public Template As String = ""
        Public Save As Boolean = False
        Public Modified As Boolean = False
        Public RTF As Boolean = False
        Public Reset As Boolean = False
        Public System As Boolean
        Public ModifiedSystem As Boolean = False

        Public Overrides Function ToString() As String
            Return Title
        End Function
        ''' <summary>
        ''' Builds the display title: "[R] " is added in front for RTF templates. With
        ''' IncludeBuiltInCustom, a system template gets " [Built-in]" only when a modified version
        ''' of it exists, and a non-system template gets " [Custom]" when ModifiedSystem is set.
        ''' Example: an RTF system template titled Census with a modified copy shows "[R] Census
        ''' [Built-in]".
        ''' </summary>
        Public Function ExtendedTitle(IncludeBuiltInCustom As Boolean) As String
            Dim BuiltInDescription = ""
            If IncludeBuiltInCustom Then
                'True and True or True and False or False and True (then no modified version exists) or False and False
                If System = True Then
                    If AncestralSourcesGlobals.AutoTextFunctions.ModifiedSystemVersionExists(Me) Then BuiltInDescription = " [Built-in]"
                Else
                    If ModifiedSystem Then BuiltInDescription = " [Custom]"
                End If
            End If
            Return CStr(IIf(RTF, "[R] ", "") & Title & BuiltInDescription)
        End Function
    End Class

    ''' <summary>
    ''' Node in a keyword tree. GroupID 0 marks a top-level keyword. ChildGroupID names the group
    ''' holding the keywords that may follow it after a dot, and -1 means none may follow.
    ''' </summary>
    Public Class classKeyWord
        Private _GroupID As Integer
        'Is Key Word created from child table or value table
        Private _word As String
        Private _childGroupID As Integer
        Public Sources As New List(Of String)
        Private _Title As Boolean       '(key word used in title)


        Public Sub New(GroupID As Integer, Word As String, Optional ChildGroupID As Integer = -1, Optional UsedInTitle As Boolean = False)
            _GroupID = GroupID
            _word = Word
            _childGroupID = ChildGroupID
            _Title = UsedInTitle
        End Sub


        Public ReadOnly Property TitleKeyword()
            Get
                Return _Title
            End Get
        End Property

        ''' <summary>
        ''' Exact, case-sensitive comparison of both the group and the word.
        ''' </summary>
        Public Function Matches(GroupID As Integer, Keyword As String) As Boolean
            If _GroupID = GroupID And _word = Keyword Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function ToString() As String
            Return _word
        End Function

        Public Function TopLevel() As Boolean
            If _GroupID = 0 Then
                Return True
            Else
                Return False
            End If
        End Function


        Public ReadOnly Property GroupID As Integer
            Get
                Return _GroupID
            End Get
        End Property
        Public ReadOnly Property ChildGroupID As Integer
            Get
                Return _childGroupID
            End Get
        End Property

        ''' <summary>
        ''' Splits SearchKeyword into up to three parts when it fits this top-level keyword and its
        ''' child groups in KeywordList, going at most two levels deep. All three outputs are
        ''' cleared first, so a failed match leaves them empty. The first combination that matches
        ''' in list order wins.
        ''' </summary>
        Public Sub GetKeywordMatch(SearchKeyword As String, ByRef KeywordValue As String, ByRef Keyword2Value As String, ByRef Keyword3Value As String, ByRef KeywordList As List(Of classKeyWord))
            Dim FirstKeyword As String = ""
            KeywordValue = ""
            Keyword2Value = ""
            Keyword3Value = ""
            Dim Match = False
            ' A plain prefix test is enough here, since the exact comparisons below reject longer
            ' strings that only begin with this word.
            If _GroupID = 0 And SearchKeyword.StartsWith(_word) Then
                FirstKeyword = _word
                Match = True
            ElseIf _GroupID = 0 And _word.Contains("[*]") And SearchKeyword.Length >= _word.Length Then
                ' Example: for the word "ABC[*]", IndexOf("*") is 4, so the prefix checked is
                ' "ABC" (the "[" is dropped). For "ABC[12].VALUE" the search for "]" from position
                ' 4 finds 6, giving FirstKeyword "ABC[12]".
                If SearchKeyword.StartsWith(_word.Substring(0, _word.IndexOf("*") - 1)) Then
                    Dim EndBracketPos As Integer = SearchKeyword.IndexOf("]", _word.IndexOf("*"))
                    If EndBracketPos > 0 Then
                        Match = True
                        FirstKeyword = SearchKeyword.Substring(0, EndBracketPos + 1)
                    End If
                End If
            ElseIf _GroupID = 0 And _word.Contains("[*%*]") And SearchKeyword.Length >= _word.Length Then
                ' Same as the branch above for words containing "[*%*]"; the prefix stops before
                ' the "[".
                If SearchKeyword.StartsWith(_word.Substring(0, _word.IndexOf("*%*") - 1)) Then
                    Dim EndBracketPos As Integer = SearchKeyword.IndexOf("]", _word.IndexOf("*%*"))
                    If EndBracketPos > 0 Then
                        Match = True
                        FirstKeyword = SearchKeyword.Substring(0, EndBracketPos + 1)
                    End If
                End If
            End If

            If Match Then
                If _childGroupID = -1 Then
                    ' With no child group, the whole search keyword must equal the first keyword.
                    If SearchKeyword = FirstKeyword Then
                        KeywordValue = FirstKeyword
                        Exit Sub
                    End If
                Else

                    Dim Stotal As String = ""
                    For Each CurrentSearchKeyWord In KeywordList
                        If CurrentSearchKeyWord.GroupID = _childGroupID Then
                            If CurrentSearchKeyWord.ChildGroupID = -1 Then
                                ' An empty child keyword lets the parent stand alone; otherwise
                                ' the child is joined with a dot, e.g. "ABC[12]" and "VALUE" give
                                ' "ABC[12].VALUE".
                                If CurrentSearchKeyWord.Keyword = "" Then
                                    Stotal = FirstKeyword
                                Else
                                    Stotal = FirstKeyword & "." & CurrentSearchKeyWord.Keyword
                                End If
                                If Stotal = SearchKeyword Then
                                    KeywordValue = FirstKeyword
                                    Keyword2Value = CurrentSearchKeyWord.Keyword
                                    Exit Sub
                                End If
                            Else
                                ' Second level: every keyword in the child's own child group is
                                ' tried, where an empty keyword again allows the two-part form.
                                For Each CurrentChildSearchKeyWord In KeywordList
                                    If CurrentChildSearchKeyWord.GroupID = CurrentSearchKeyWord.ChildGroupID Then
                                        If CurrentChildSearchKeyWord.Keyword = "" Then
                                            Stotal = FirstKeyword & "." & CurrentSearchKeyWord.Keyword
                                        Else
                                            Stotal = FirstKeyword & "." & CurrentSearchKeyWord.Keyword & "." & CurrentChildSearchKeyWord.Keyword
                                        End If
                                        If Stotal = SearchKeyword Then
                                            KeywordValue = FirstKeyword
                                            Keyword2Value = CurrentSearchKeyWord.Keyword
                                            Keyword3Value = CurrentChildSearchKeyWord.Keyword
                                            Exit Sub
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            End If
        End Sub

        Public ReadOnly Property Keyword As String
            Get
                Return _word
            End Get
        End Property

        Public Sub AddSource(s As String)
            Sources.Add(s)
        End Sub
    End Class

    ''' <summary>
    ''' Holds the state for one autotext run: mode flags, output options, named variables and the
    ''' stack of nested loops.
    ''' </summary>
    Private Class clsAutoTextExecuteValues
        Public CurrentEntryType As String
        Public Example As Boolean
        Public AssocIndID As Long
        Public RTF As Boolean
        Public SourceTemplateField As Boolean
        Public SourceConvert As Boolean
        ' This flag is true when we are within "<if...>" statement parsing
        ' an expression. It forces length back down at end of function.
        Public ExpressionLength As Integer
        ' This flag is true when we are parsing function arguments such as "<stepparent(...)"
        ' an expression. It forces length back down at end of function.
        Public FunctionLength As Integer
        ' This flag is true when we are parsing keywords. It forces length back down at end of function.
        Public Keywordlength As Integer
        Public IndividualsToLoopThrough As Integer      '<allind> individual - 0 for current individual, 1 for multiple individuals, more than 1 for number of individuals

        Public CommentOn As Boolean = False
        ''' <summary>
        ''' Read from the options when the object is created, so a change to the option does not
        ''' affect a run already started.
        ''' </summary>
        Public TidyOn As Boolean = AncestralSourcesGlobals.Opt.GetBooleanValue("TidySpaces", "00")

        Public CallingForm As Form = Nothing

        Public OptionLinkIndividual As Boolean
        Public OptionQuoteChar As String

        ''' <summary>
        ''' Passed to SuggestMarriedName when census names are rewritten.
        ''' </summary>
        Public CensusAllSelectedIDs As New ArrayList
        Public GridAdjustmentPercent As Decimal = 100

        ''' <summary>
        ''' Each entry holds a loop's variable name, current and maximum counter, and its start
        ''' position; the innermost loop is on top.
        ''' </summary>
        Public LoopStack As Stack(Of (VariableName As String, CurrentLoop As Integer, MaxLoops As Integer, LoopStartPos As Integer))      '<loop> part of text

        Private VariableDictionary As New Dictionary(Of String, String)
        ''' <summary>
        ''' Adds or overwrites the variable and returns True if it already existed.
        ''' </summary>
        Public Function SetVariableValue(VariableName As String, VariableValue As String) As Boolean
            Dim ExistingContents As Boolean = False
            If VariableDictionary.ContainsKey(VariableName) Then
                ExistingContents = True
            End If
            VariableDictionary(VariableName) = VariableValue
            Return ExistingContents
        End Function

        ''' <summary>
        ''' Returns False and leaves VariableValue set by TryGetValue when the name is unknown.
        ''' </summary>
        Public Function GetVariableValue(VariableName As String, ByRef VariableValue As String) As Boolean
            Dim ExistingContents As Boolean = False
            If VariableDictionary.TryGetValue(VariableName, VariableValue) Then
                ExistingContents = True
            End If
            Return ExistingContents
        End Function

        Public Function VariableExists(VariableName As String) As Boolean
            Return VariableDictionary.ContainsKey(VariableName)
        End Function

        ''' <summary>
        ''' Copies every entry into a new dictionary, so the copy is unaffected by later changes;
        ''' ReplaceVariableDictionary can put it back.
        ''' </summary>
        Public Function DuplicateVariableDictionary() As Dictionary(Of String, String)
            Dim CopiedVariableDictionary As New Dictionary(Of String, String)
            For Each key As String In VariableDictionary.Keys
                CopiedVariableDictionary.Add(key, VariableDictionary(key))
            Next
            Return CopiedVariableDictionary
        End Function

        Public Sub ReplaceVariableDictionary(NewVariableDictionary As Dictionary(Of String, String))
            ' Clearing first means variables created after the snapshot disappear when it is
            ' restored.
            VariableDictionary.Clear()
            For Each key As String In NewVariableDictionary.Keys
                VariableDictionary.Add(key, NewVariableDictionary(key))
            Next
        End Sub

        ''' <summary>
        ''' Counter of the innermost loop, or -1 outside any loop.
        ''' </summary>
        Public ReadOnly Property LoopCount As Integer
            Get
                If LoopStack.Count > 0 Then
                    Return LoopStack.Peek.CurrentLoop
                Else
                    Return -1
                End If
            End Get
        End Property

        Public ReadOnly Property LoopValue(index As Integer) As Integer
            Get
                If LoopStack.Count > 0 And index >= 1 And index <= LoopStack.Count Then
                    ' Stack.ToArray lists the top first, so index 1 is the innermost loop.
                    ' Example: outer loop at 3 and inner loop at 1 give LoopValue(1) = 1 and
                    ' LoopValue(2) = 3. An index out of range gives -1.
                    Return LoopStack.ToArray()(index - 1).CurrentLoop
                Else
                    Return -1
                End If
            End Get
        End Property

        Public ReadOnly Property LoopStartPos As Integer
            Get
                If LoopStack.Count > 0 Then
                    Return LoopStack.Peek.LoopStartPos
                Else
                    Return -1
                End If
            End Get
        End Property
        Public Sub New(NewCurrentEntryType As String, NewExample As Boolean, NewAssocIndID As Long, newRTF As Boolean, newSourceTemplateField As Boolean, newSourceConvert As Boolean, newIndividualsToLoopThrough As Integer, ByRef newCallingForm As Form)
            CurrentEntryType = NewCurrentEntryType
            Example = NewExample
            AssocIndID = NewAssocIndID
            RTF = newRTF
            SourceTemplateField = newSourceTemplateField
            SourceConvert = newSourceConvert
            ExpressionLength = 0
            FunctionLength = 0
            Keywordlength = 0
            IndividualsToLoopThrough = newIndividualsToLoopThrough
            ' The loop stack is created here, so LoopCount and LoopStartPos can be read before any
            ' loop starts.
            LoopStack = New Stack(Of (VariableName As String, CurrentLoop As Integer, MaxLoops As Integer, LoopStartPos As Integer))
            CallingForm = newCallingForm
        End Sub

        ''' <summary>
        ''' Pushes a new innermost loop and sets its variable to the starting counter (stored as
        ''' text in the variable dictionary).
        ''' </summary>
        Public Function LoopStart(variable As String, current As Integer, max As Integer, loopStartPos As Integer) As Boolean
            LoopStack.Push((VariableName:=variable, CurrentLoop:=current, MaxLoops:=max, LoopStartPos:=loopStartPos))
            SetVariableValue(variable, current)
            Return True
        End Function

        ''' <summary>
        ''' Advances the innermost loop. Example: with start 1 and maximum 3, two calls move the
        ''' counter to 2 and 3 and return True; the third call returns False, removes the loop and
        ''' deletes its variable, so the body runs for 1, 2 and 3.
        ''' </summary>
        Public Function LoopIncrement() As Boolean
            Dim topLoop As (VariableName As String, CurrentLoop As Integer, MaxLoops As Integer, LoopStartPos As Integer)

            If LoopStack.Count > 0 Then
                topLoop = LoopStack.Pop
                If topLoop.CurrentLoop < topLoop.MaxLoops Then
                    topLoop.CurrentLoop += 1
                    VariableDictionary(topLoop.VariableName) = topLoop.CurrentLoop
                    LoopStack.Push(topLoop)
                    Return True
                Else
                    VariableDictionary.Remove(topLoop.VariableName)
                    Return False

                End If
            Else
                Return False
            End If
        End Function

    End Class

    ''' <summary>
    ''' Holds the error met during an autotext run, with its position and length in the text.
    ''' </summary>
    Public Class clsAutoTextError
        Public ErrorCode As Integer
        Public ErrorDescription As String
        Public StartPos As Integer      'Can be used to position cursor in message box after clarification required
        Public ErrorLength As Integer

        ''' <summary>
        ''' Flags first Error found
        ''' </summary>
        Sub New()
            Clear()
        End Sub

        ''' <summary>
        ''' Also lets a later error be recorded after the earlier one has been dealt with.
        ''' </summary>
        Public Sub Clear()
            ErrorCode = 0
            ErrorDescription = ""
            StartPos = 0
            ErrorLength = 0
        End Sub

        Public Sub RecordAutoTextError(NewErrorCode As Integer, NewErrorDesc As String, NewStartPos As Integer, NewErrorLength As Integer)
            ' Later errors are ignored while one is recorded, so StartPos always refers to the
            ' first problem found.
            If ErrorCode = 0 Then
                ErrorCode = NewErrorCode
                ErrorDescription = NewErrorDesc
                StartPos = NewStartPos
                ErrorLength = NewErrorLength
            End If
        End Sub
    End Class

End Class
