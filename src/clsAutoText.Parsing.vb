' Turns autotext template strings into output text. The public entry points wrap ParseTextString,
' which builds a fresh execution-values object, parses the whole string with ParseExpression,
' appends any unparsed tail and normalises linked-individual markers. ParseFunction evaluates one
' "=NAME[arg%arg]" call: IdentifyFunction maps its prefix to a 1-based index and an argument count
' from FunctionList, and each argument is parsed recursively by ParseExpression. Results come back
' through ByRef strings, and FunctionLength holds the characters consumed. Conditions are true
' when non-empty, and tests yield "TRUE" or "". IdentifyFunction finds nothing until
' InitialiseFunctionList has filled FunctionList, and WordNum with its helpers spells numbers in
' English.
Imports System.Text.RegularExpressions

Partial Public Class clsAutoText

    ''' <summary>
    ''' Parses a stored template's text using the class's current entry type and the template's own
    ''' RTF flag, with no associated individual (-1) and no example mode. The error object is
    ''' discarded, so callers see only the resulting string.
    ''' </summary>
    Public Function ParseTextStringFromTemplate(t As clsAutoTextTemplate, SourceConvert As Boolean, IndividualsToLoopThrough As Integer, ByRef CallingForm As Form) As String
        Dim ae As clsAutoTextError = Nothing
        Return ParseTextString(CurrentEntryType, t.Template, ae, False, -1, t.RTF, False, SourceConvert:=SourceConvert, IndividualsToLoopThrough:=IndividualsToLoopThrough, CallingForm:=CallingForm)
    End Function


    ''' <summary>
    ''' Parses s, then collapses runs of spaces and removes empty "()" pairs, repeating both until
    ''' nothing changes. For example, "Smith  ()  John" becomes "Smith () John", then "Smith  John",
    ''' then "Smith John". An empty result becomes "{No Title}".
    ''' </summary>
    Public Function ParseTitle(CurrentEntryType As String, s As String, Optional Example As Boolean = False) As Object
        Dim ae As clsAutoTextError = Nothing
        Dim s2 As String
        s2 = ParseTextString(CurrentEntryType, s, ae, Example, -1, False, False, SourceConvert:=False, IndividualsToLoopThrough:=0)
        Dim s3, s4 As String
        Do
            s3 = s2
            ' Each Replace only halves a run of spaces, so this repeats until no double space is
            ' left.
            Do
                s4 = s2
                s2 = Replace(s2, "  ", " ")
            Loop Until s4 = s2
            ' Removing "()" can leave new double spaces, which is why the outer loop runs until a
            ' whole pass changes nothing.
            s2 = Replace(s2, "()", "")

        Loop Until s3 = s2

        If s2 = "" Then s2 = "{No Title}"

        Return s2

    End Function

    ''' <summary>
    ''' Plain parse with no example mode, no RTF, no associated individual and no error passed back.
    ''' The False given for IndividualsToLoopThrough converts to 0.
    ''' </summary>
    Public Function SimpleParse(CurrentEntryType As String, s As String) As String

        Dim ae As clsAutoTextError = Nothing
        Return ParseTextString(CurrentEntryType, s, ae, False, -1, False, False, SourceConvert:=False, IndividualsToLoopThrough:=False)

    End Function

    'Standard entry function for parsing an autotext string 

    Public Function ParseTextString(CurrentEntryType As String, s As String, ByRef AutoTextError As clsAutoTextError, Example As Boolean, AssocIndID As Long, RTF As Boolean, SourceTemplateField As Boolean, SourceConvert As Boolean, IndividualsToLoopThrough As Integer, Optional ByRef CallingForm As Form = Nothing) As String


        ' Every call starts a new timer and a new clsAutoTextExecuteValues, so variables, loops
        ' and options from an earlier call never carry over. s must not be Nothing, since its
        ' Length is read; an empty s returns "". The result is the parsed text plus any text
        ' ParseExpression left unconsumed, passed through FixLinkedIndividuals.
        autoTextTimer = Stopwatch.StartNew()
        'Error handling
        'Clear any error code in AutoTextError
        'if AutoTextError is not defined, then create a new one.

        If AutoTextError Is Nothing Then
            AutoTextError = New clsAutoTextError
        Else
            AutoTextError.Clear()
        End If


        ' This is the object that contains all the codes and variables for the parse string
        Dim AutoTextExecuteValues As New clsAutoTextExecuteValues(CurrentEntryType, Example, AssocIndID, RTF, SourceTemplateField, SourceConvert, IndividualsToLoopThrough, CallingForm)

        'Dig out some main options for easy reference for the code
        AutoTextExecuteValues.OptionLinkIndividual = CBool(IIf(RTF, Opt.GetBooleanValue("RTFLinkIndividuals", "00"), False))

        'Get census individuals
        If CurrentEntryType = "01" Then
            'work out the quote character
            AutoTextExecuteValues.OptionQuoteChar = CStr(IIf(Opt.GetBooleanValue("AutoTextQuotes", "01"), Chr(34), ""))


            ' Only for entry type "01": the ID of every item in CensusIndividuals is added to
            ' CensusAllSelectedIDs before parsing starts.
            For Each c As CensusIndividual In CensusIndividuals
                AutoTextExecuteValues.CensusAllSelectedIDs.Add(c.ID)
            Next
            If RTF Then
                Dim o As String
                ' The option is read as a string and used only when IsNumeric accepts it. It is
                ' added to the current GridAdjustmentPercent and the sum is divided by 100, so a
                ' sum of 110 gives 1.1.
                o = Opt.GetStringValue("GridAdjustmentPercent", "01")
                If IsNumeric(o) Then
                    AutoTextExecuteValues.GridAdjustmentPercent = (AutoTextExecuteValues.GridAdjustmentPercent + CDec(o)) / 100
                End If
            End If
        End If

        'set column widths
        SetRTFColumnWidths()

        'Deal with the main parse string routine
        'If s is not empty
        Dim s4 As String
        s4 = ""
        ' The top-level call passes Chr(0) as the terminator, where argument parsing passes '%' or
        ' ']'. If ExpressionLength ends up shorter than s, the rest is appended unchanged: for s
        ' of 20 characters and an ExpressionLength of 12, characters 12 to 19 are added to s4.
        If s.Length > 0 Then

            'Parse the expression
            ParseExpression(AutoTextExecuteValues, s, Chr(0), AutoTextError, s4)
            'Now, watch out for the possible problems with the expression parsing allowing early termination.
            'But we are only interested in this on the top level expression call.  
            If AutoTextExecuteValues.ExpressionLength < s.Length Then
                'Something has gone wrong
                s4 = s4 & s.Substring(AutoTextExecuteValues.ExpressionLength, s.Length - AutoTextExecuteValues.ExpressionLength)
            End If
        End If

        ' Runs over the whole result, so it also reaches markers produced inside nested functions.
        FixLinkedIndividuals(s4)

        autoTextTimer.Stop()
        Return s4

    End Function

    ''' <summary>
    ''' Rewrites each "&lt;rec=digits,"quoted",text&gt;" marker with the same ID and quoted text.
    ''' Because the match ignores case, "REC" and "TEXT" come out lower-case:
    ''' &lt;REC=12,"Ann",Text&gt; becomes &lt;rec=12,"Ann",text&gt;. The quoted part may hold
    ''' backslash escapes, including escaped quotes. IDs containing a minus sign or other non-digits
    ''' are not matched and are left as they are.
    ''' </summary>
    Private Sub FixLinkedIndividuals(ByRef s As String)

        If String.IsNullOrEmpty(s) Then Exit Sub

        Dim pattern As String = "<rec=(\d+),(""(?:\\.|[^""\\])*""),text>"
        s = Regex.Replace(s, pattern, "<rec=$1,$2,text>", RegexOptions.IgnoreCase)

    End Sub

    ''' <summary>
    ''' Each entry pairs a prefix with its argument count. Each prefix includes its '[', so
    ''' "=EQUALS[" never matches "=EQUALSNOT[" and "=TITLE[" never matches "=TITLEF[". ParseFunction
    ''' refers to functions by their 1-based position here (=IF[ is 1, =LOOP[ 22, =RELATION[ 30), so
    ''' adding or reordering entries changes which branch handles each function.
    ''' </summary>
    Private Sub InitialiseFunctionList()

        FunctionList.AddRange({("=IF[", 3), ("=UPPER[", 1), ("=LOWER[", 1), ("=TITLE[", 1), ("=EQUALS[", 2),
                               ("=EQUALSNOT[", 2), ("=AND[", 2), ("=OR[", 2), ("=NOT[", 1), ("=LINKIND[", 2),
                               ("=CONTAINS[", 2), ("=STARTSWITH[", 2), ("=ENDSWITH[", 2), ("=ADD[", 2), ("=SUB[", 2),
                               ("=MULT[", 2), ("=DIV[", 2), ("=WORDNUM[", 2), ("=TITLEF[", 1), ("=WORDNUMORD[", 2),
                               ("=COMMAINDEX[", 2), ("=LOOP[", 4), ("=SET[", 2), ("=GET[", 1), ("=MIN[", 2),
                               ("=MAX[", 2), ("=TRIM[", 1), ("=LTRIM[", 1), ("=RTRIM[", 1), ("=RELATION[", 2)})

    End Sub

    ''' <summary>
    ''' Finds the first entry whose prefix begins s. With ValidateLength, s must also be at least
    ''' prefix length plus 1 plus the argument count long, so "=IF[" needs 8 characters and
    ''' "=UPPER[" needs 9; shorter strings count as unknown. On success PositionInString is the
    ''' prefix length, the index just after '['. Otherwise FunctionIndex is -1, ArgumentCount 0 and
    ''' PositionInString 1.
    ''' </summary>
    Public Sub IdentifyFunction(s As String, ValidateLength As Boolean, ByRef FunctionIndex As Integer, ByRef ArgumentCount As Integer, ByRef PositionInString As Integer)

        For Each f As (String, Integer) In FunctionList
            If s.StartsWith(f.Item1) And (Not ValidateLength Or s.Length >= f.Item1.Length + 1 + f.Item2) Then
                ' IndexOf compares tuples by value and the prefixes are distinct, so this is the
                ' entry's own position, made 1-based.
                FunctionIndex = FunctionList.IndexOf(f) + 1
                ArgumentCount = f.Item2
                PositionInString = f.Item1.Length
                Exit Sub
            End If
        Next

        'Not a known function
        FunctionIndex = -1
        ArgumentCount = 0
        PositionInString = 1

    End Sub

    ''' <summary>
    ''' Evaluates one function call at the start of s, which begins with '='. Arguments before the
    ''' last are parsed up to '%' and the last up to ']', each by ParseExpression on the rest of s,
    ''' whose ExpressionLength moves Position on. FunctionLength tells the caller how many
    ''' characters of s to skip, including after an error.
    ''' </summary>
    Private Sub ParseFunction(ByRef AutoTextExecuteValues As clsAutoTextExecuteValues, s As String, ByRef AutoTextError As clsAutoTextError, ByRef ReturnFunction As String)

        Dim HasError As Boolean = False
        Dim Position As Integer = 1
        Dim FunctionIndex As Integer = 0
        Dim ArgumentCount As Integer = 1
        Dim SavedVariables As Dictionary(Of String, String) = Nothing
        Dim SavedTidyOn As Boolean = False

        'Work out which function this is and how many arguments it takes
        IdentifyFunction(s, True, FunctionIndex, ArgumentCount, Position)

        ' Unknown or too short to be a function: the '=' is returned as literal text and only that
        ' one character is consumed.
        If FunctionIndex = -1 Then
            ReturnFunction = "="
            AutoTextExecuteValues.FunctionLength = 1
            Exit Sub
        End If

        If FunctionIndex <= FunctionList.Count Then
            Dim ArgumentIndex As Integer = 0
            ' Sized ArgumentCount + 1 and filled from index 1, so Arguments(n) is the nth argument
            ' and index 0 stays unused.
            Dim Arguments(ArgumentCount) As String

            Do While Position < s.Length
                Dim ArgumentValue As String = ""
                ' Records whether an error already existed, so the position offset below is added
                ' only to an error raised while parsing this argument.
                Dim ErrorBefore As Boolean = CBool(IIf(AutoTextError.ErrorCode <> 0, True, False))

                ' When the last argument is reached, all earlier ones are already stored in
                ' Arguments, which the =LOOP checks below rely on.
                If ArgumentIndex = ArgumentCount - 1 Then
                    'Last argument, terminated by ']'
                    Dim LoopDone As Boolean
                    Dim LoopSkip As Boolean = True
                    Dim LoopResult As String = ""

                    ' =LOOP[var%from%to%body] needs a non-empty, non-numeric variable name that is
                    ' not already in use, and from and to must pass IsDigits. When from exceeds
                    ' to, LoopSkip stays True and the body is parsed once, only to find its
                    ' length, giving "". LoopStart is given Position, the start of the body, and
                    ' LoopStartPos later returns there for each repeat.
                    If FunctionIndex = 22 Then
                        If Len(Arguments(1)) > 0 And Not IsNumeric(Arguments(1)) Then
                            If Lanlevo_Sources_Functions.IsDigits(Arguments(2)) And Lanlevo_Sources_Functions.IsDigits(Arguments(3)) Then
                                If CInt(Arguments(2)) <= CInt(Arguments(3)) Then
                                    If Not AutoTextExecuteValues.VariableExists(Arguments(1)) Then
                                        LoopSkip = Not AutoTextExecuteValues.LoopStart(Arguments(1), CInt(Arguments(2)), CInt(Arguments(3)), Position)
                                        ' Checked after LoopStart has added the new loop, so a
                                        ' fourth nested level fails with error 7.
                                        If AutoTextExecuteValues.LoopStack.Count > 3 Then
                                            AutoTextError.RecordAutoTextError(7, "More than 3 levels of nested loops (loops inside loops) are not allowed.", 0, Position)
                                            HasError = True
                                            ReturnFunction = ""
                                            AutoTextExecuteValues.FunctionLength = Position
                                            Exit Sub
                                        End If
                                    Else
                                        AutoTextError.RecordAutoTextError(10, "Variable '" & Arguments(1) & "' is already in use and can not be used as a loop variable.", 0, Position)
                                        HasError = True
                                        ReturnFunction = ""
                                        AutoTextExecuteValues.FunctionLength = Position
                                        Exit Sub
                                    End If
                                End If
                            Else
                                AutoTextError.RecordAutoTextError(8, "Second 2 arguments to =LOOP must be numeric", 0, Position)
                                HasError = True
                                ReturnFunction = ""
                                AutoTextExecuteValues.FunctionLength = Position
                                Exit Sub
                            End If
                        Else
                            AutoTextError.RecordAutoTextError(9, "First argument to =LOOP must be a variable name", 0, Position)
                            HasError = True
                            ReturnFunction = ""
                            AutoTextExecuteValues.FunctionLength = Position
                            Exit Sub
                        End If
                    End If

                    Do
                        LoopDone = True
                        ' For =LOOP the body is parsed again on each iteration; for every other
                        ' function this runs once. An error leaves LoopDone True, so control falls
                        ' through to the error check below.
                        ParseExpression(AutoTextExecuteValues, s.Substring(Position, s.Length - Position), "]"c, AutoTextError, ArgumentValue)
                        If FunctionIndex = 22 And AutoTextError.ErrorCode = 0 Then
                            If LoopSkip Then
                                Position += AutoTextExecuteValues.ExpressionLength + 1
                                AutoTextExecuteValues.FunctionLength = Position
                                ReturnFunction = ""
                                Exit Sub
                            End If

                            ' With TidyOn, a leading space in this iteration's output is dropped
                            ' when the text so far ends in a space, so "a " followed by " b" gives
                            ' "a b".
                            If AutoTextExecuteValues.TidyOn And ArgumentValue <> "" AndAlso ArgumentValue.Substring(0, 1) = " " AndAlso LoopResult <> "" AndAlso LoopResult.Substring(LoopResult.Length - 1, 1) = " " Then
                                ArgumentValue = ArgumentValue.Substring(1)
                            End If
                            LoopResult &= ArgumentValue
                            ArgumentValue = ""

                            ' True means another iteration: Position goes back to the body start
                            ' and the body is parsed again. On False, Position moves past the body
                            ' and its ']', and the joined text of all iterations is returned.
                            If AutoTextExecuteValues.LoopIncrement() Then
                                Position = AutoTextExecuteValues.LoopStartPos
                                LoopDone = False
                            Else
                                Position += AutoTextExecuteValues.ExpressionLength + 1
                                AutoTextExecuteValues.FunctionLength = Position
                                ReturnFunction = LoopResult
                                Exit Sub
                            End If
                        End If
                    Loop Until LoopDone
                Else
                    ParseExpression(AutoTextExecuteValues, s.Substring(Position, s.Length - Position), "%"c, AutoTextError, ArgumentValue)
                End If

                If AutoTextError.ErrorCode <> 0 Then
                    If Not ErrorBefore Then
                        ' Error positions from ParseExpression are relative to the substring it
                        ' was given; adding Position makes them relative to s.
                        AutoTextError.StartPos += Position
                    End If
                    HasError = True
                    Exit Do
                End If

                ArgumentIndex += 1
                ' Stored before the per-function branches. One-argument functions act at once; the
                ' others wait until ArgumentIndex equals ArgumentCount.
                Arguments(ArgumentIndex) = ArgumentValue

                ' =IF[cond%then%else] treats a non-empty cond as true. Both branches are parsed,
                ' so an =SET in the branch not taken would still change variables. To undo that,
                ' the variable dictionary and TidyOn are saved before the untaken branch and
                ' restored after it. With an empty cond this wraps then; with a non-empty cond it
                ' wraps else.
                If FunctionIndex = 1 Then
                    If ArgumentIndex = 1 AndAlso Arguments(1) = "" Then
                        SavedVariables = AutoTextExecuteValues.DuplicateVariableDictionary()
                        SavedTidyOn = AutoTextExecuteValues.TidyOn
                    ElseIf ArgumentIndex = 2 AndAlso Arguments(1) = "" Then
                        AutoTextExecuteValues.ReplaceVariableDictionary(SavedVariables)
                        AutoTextExecuteValues.TidyOn = SavedTidyOn
                    ElseIf ArgumentIndex = 2 AndAlso Arguments(1) <> "" Then
                        SavedVariables = AutoTextExecuteValues.DuplicateVariableDictionary()
                        SavedTidyOn = AutoTextExecuteValues.TidyOn
                    ElseIf ArgumentIndex = ArgumentCount Then
                        If Arguments(1) = "" Then
                            ReturnFunction = Arguments(3)
                        Else
                            AutoTextExecuteValues.ReplaceVariableDictionary(SavedVariables)
                            AutoTextExecuteValues.TidyOn = SavedTidyOn
                            ReturnFunction = Arguments(2)
                        End If
                    End If
                ElseIf FunctionIndex = 2 Then
                    ReturnFunction = Arguments(1).ToUpper()
                ElseIf FunctionIndex = 3 Then
                    ReturnFunction = Arguments(1).ToLower()
                ElseIf FunctionIndex = 4 Then
                    ' ProperCase capitalises each word and lower-cases the rest, so "mARY aNN"
                    ' becomes "Mary Ann". =TITLEF below upper-cases only the first character,
                    ' giving "MARY aNN".
                    ReturnFunction = StrConv(Arguments(1), VbStrConv.ProperCase)
                ElseIf FunctionIndex = 19 Then
                    ' Empty or one-character arguments are upper-cased whole, since Substring(0,
                    ' 1) needs at least one character.
                    If Arguments(1).Length > 1 Then
                        ReturnFunction = Arguments(1).Substring(0, 1).ToUpper() & Arguments(1).Substring(1)
                    Else
                        ReturnFunction = Arguments(1).ToUpper()
                    End If
                ElseIf (FunctionIndex = 5 Or FunctionIndex = 6) And ArgumentIndex = ArgumentCount Then
                    ' Compares with VB's string = and <> operators. "TRUE" and "" are the true and
                    ' false values that =IF, =AND, =OR and =NOT test.
                    If FunctionIndex = 5 And Arguments(1) = Arguments(2) Then
                        ReturnFunction = "TRUE"
                    ElseIf FunctionIndex = 6 And Arguments(1) <> Arguments(2) Then
                        ReturnFunction = "TRUE"
                    Else
                        ReturnFunction = ""
                    End If
                ElseIf FunctionIndex = 7 And ArgumentIndex = ArgumentCount Then
                    If Arguments(1) <> "" And Arguments(2) <> "" Then
                        ReturnFunction = "TRUE"
                    Else
                        ReturnFunction = ""
                    End If
                ElseIf FunctionIndex = 8 And ArgumentIndex = ArgumentCount Then
                    If Arguments(1) <> "" Or Arguments(2) <> "" Then
                        ReturnFunction = "TRUE"
                    Else
                        ReturnFunction = ""
                    End If
                ElseIf FunctionIndex = 9 And ArgumentIndex = ArgumentCount Then
                    ' =NOT turns "" into "TRUE", and any non-empty text, even "FALSE", into "".
                    If Arguments(1) = "" Then
                        ReturnFunction = "TRUE"
                    Else
                        ReturnFunction = ""
                    End If
                ElseIf FunctionIndex = 10 And ArgumentIndex = ArgumentCount Then
                    ' =LINKIND[id%text] checks the RTFLinkIndividuals option directly, without
                    ' regard to the RTF flag. Numeric IDs of -10 or below return the text
                    ' unwrapped. Any other ID, numeric or not, produces <rec=id,"text",text>, with
                    ' the text escaped by EscapeFunctionString.
                    If Opt.GetBooleanValue("RTFLinkIndividuals", "00") And Arguments(1) <> "" Then
                        If IsNumeric(Arguments(1)) AndAlso CLng(Arguments(1)) <= -10 Then
                            ReturnFunction = Arguments(2)
                        Else
                            ReturnFunction = "<rec=" & Arguments(1) & ",""" & EscapeFunctionString(Arguments(2), True) & """,text>"
                        End If
                    Else
                        ReturnFunction = Arguments(2)
                    End If
                ElseIf FunctionIndex = 11 And ArgumentIndex = ArgumentCount Then
                    ' Contains compares ordinally, while StartsWith and EndsWith with a string
                    ' argument use the current culture. An empty second argument makes all three
                    ' return "TRUE".
                    If Arguments(1).Contains(Arguments(2)) Then
                        ReturnFunction = "TRUE"
                    Else
                        ReturnFunction = ""
                    End If
                ElseIf FunctionIndex = 12 And ArgumentIndex = ArgumentCount Then
                    If Arguments(1).StartsWith(Arguments(2)) Then
                        ReturnFunction = "TRUE"
                    Else
                        ReturnFunction = ""
                    End If
                ElseIf FunctionIndex = 13 And ArgumentIndex = ArgumentCount Then
                    If Arguments(1).EndsWith(Arguments(2)) Then
                        ReturnFunction = "TRUE"
                    Else
                        ReturnFunction = ""
                    End If
                ElseIf (FunctionIndex >= 14 And FunctionIndex <= 17 Or FunctionIndex = 25 Or FunctionIndex = 26) And ArgumentIndex = ArgumentCount Then
                    ' Both arguments must be non-empty and numeric. CInt rounds halves to the
                    ' nearest even number, so "2.5" is used as 2, and values outside Integer range
                    ' raise an overflow exception.
                    If Arguments(1).Length > 0 And Arguments(2).Length > 0 And IsNumeric(Arguments(1)) And IsNumeric(Arguments(2)) Then
                        Select Case FunctionIndex
                            Case 14
                                ReturnFunction = CStr(CInt(Arguments(1)) + CInt(Arguments(2)))
                            Case 15
                                ReturnFunction = CStr(CInt(Arguments(1)) - CInt(Arguments(2)))
                            Case 16
                                ReturnFunction = CStr(CInt(Arguments(1)) * CInt(Arguments(2)))
                            Case 17
                                ' Division by zero yields "". Otherwise / gives a Double that CInt
                                ' rounds half to even, so 7/2 = 3.5 gives 4 and 5/2 = 2.5 gives 2.
                                If CInt(Arguments(2)) = 0 Then
                                    ReturnFunction = ""
                                Else
                                    ReturnFunction = CStr(CInt(CInt(Arguments(1)) / CInt(Arguments(2))))
                                End If
                            Case 25
                                ReturnFunction = CStr(Lanlevo_Sources_Functions.MinValue(CInt(Arguments(1)), CInt(Arguments(2))))
                            Case 26
                                ReturnFunction = CStr(Lanlevo_Sources_Functions.MaxValue(CInt(Arguments(1)), CInt(Arguments(2))))
                        End Select
                    Else
                        ReturnFunction = ""
                    End If
                ElseIf FunctionIndex = 18 And ArgumentIndex = ArgumentCount Then
                    ' WordNum and WordNumOrd return "" for any input they reject.
                    ReturnFunction = WordNum(Arguments(1), Arguments(2))
                ElseIf FunctionIndex = 20 And ArgumentIndex = ArgumentCount Then
                    ReturnFunction = WordNumOrd(Arguments(1), Arguments(2))
                ElseIf FunctionIndex = 21 And ArgumentIndex = ArgumentCount Then
                    ' =COMMAINDEX[index%list] returns the zero-based item of a comma-separated
                    ' list, trimmed. A negative index counts from the end: for "a, b, c" and -1,
                    ' the upper bound 2 gives 2 - 1 + 1 = 2, so "c". Without any comma only index
                    ' 0 works, returning the whole text; an out-of-range index gives "".
                    ReturnFunction = ""
                    If IsNumeric(Arguments(1)) Then
                        Dim ItemIndex As Integer = CInt(Arguments(1).Trim())
                        If Arguments(2).Contains(",") Then
                            Dim Items() As String = Arguments(2).Split(","c)
                            If ItemIndex < 0 Then
                                ItemIndex = Items.GetUpperBound(0) + ItemIndex + 1
                            End If
                            If ItemIndex <= Items.GetUpperBound(0) And ItemIndex >= 0 Then
                                ReturnFunction = Items(ItemIndex).Trim()
                            Else
                                ReturnFunction = ""
                            End If
                        ElseIf ItemIndex = 0 Then
                            ReturnFunction = Arguments(2).Trim()
                        Else
                            ReturnFunction = ""
                        End If
                    End If
                ElseIf FunctionIndex = 23 And ArgumentIndex = ArgumentCount Then
                    ' =SET stores the value only for a non-empty, non-numeric name, and always
                    ' outputs "", so it is used for its side effect alone.
                    If Len(Arguments(1)) > 0 And Not IsNumeric(Arguments(1)) Then
                        AutoTextExecuteValues.SetVariableValue(Arguments(1), Arguments(2))
                        ReturnFunction = ""
                    Else
                        ReturnFunction = ""
                    End If
                ElseIf FunctionIndex = 24 And ArgumentIndex = ArgumentCount Then
                    ' =GET returns "" for an empty or numeric name; otherwise GetVariableValue is
                    ' given ReturnFunction to fill.
                    If Len(Arguments(1)) > 0 And Not IsNumeric(Arguments(1)) Then
                        AutoTextExecuteValues.GetVariableValue(Arguments(1), ReturnFunction)
                    Else
                        ReturnFunction = ""
                    End If
                ElseIf FunctionIndex = 27 And ArgumentIndex = ArgumentCount Then
                    ReturnFunction = Trim(Arguments(1))
                ElseIf FunctionIndex = 28 And ArgumentIndex = ArgumentCount Then
                    ReturnFunction = LTrim(Arguments(1))
                ElseIf FunctionIndex = 29 And ArgumentIndex = ArgumentCount Then
                    ReturnFunction = RTrim(Arguments(1))
                ElseIf FunctionIndex = 30 And ArgumentIndex = ArgumentCount Then
                    ReturnFunction = ""
                    ' =RELATION needs both IDs to be non-empty, numeric and keys of
                    ' GL.individuals; otherwise it returns "".
                    If (Len(Arguments(1)) > 0 AndAlso IsNumeric(Arguments(1))) And Len(Arguments(2)) > 0 AndAlso IsNumeric(Arguments(2)) Then
                        Dim FirstID As Long = CLng(Arguments(1))
                        Dim SecondID As Long = CLng(Arguments(2))
                        If GL.individuals.ContainsKey(FirstID) And GL.individuals.ContainsKey(SecondID) Then
                            ReturnFunction = GL.FindRelationship(FirstID, SecondID)
                        End If
                    End If
                End If

                ' Moves past the argument just parsed. The extra 1 skips its '%' separator or,
                ' after the last argument, the closing ']', so FunctionLength covers the whole
                ' call.
                Position += AutoTextExecuteValues.ExpressionLength
                If ArgumentIndex = ArgumentCount Then
                    Position += 1
                    AutoTextExecuteValues.FunctionLength = Position
                    Exit Sub
                End If

                Position += 1
            Loop

            ' Reached when the loop ends before the last argument, either because s ran out or
            ' after an argument error.
            If ArgumentIndex <> ArgumentCount Then
                Dim MissingChar As String = "]"
                ' When two or more arguments remain unparsed, the missing character is
                ' reported as '%'; otherwise it is reported as ']'.
                If ArgumentIndex <= ArgumentCount - 2 Then
                    MissingChar = "%"
                End If
                AutoTextError.RecordAutoTextError(6, "Missing '" & MissingChar & "' character", 0, Position)
                HasError = True
            End If
        Else
            AutoTextError.RecordAutoTextError(4, "Unknown or badly formed function", 0, Position)
            HasError = True
        End If

        ' On any error nothing is output, and FunctionLength is where parsing stopped, so the
        ' caller resumes after that point.
        If HasError Then
            ReturnFunction = ""
            AutoTextExecuteValues.FunctionLength = Position
        End If

    End Sub

    ''' <summary>
    ''' Turns WordNum's cardinal words into an ordinal by rewriting only the ending. For example,
    ''' "twenty-one" becomes "twenty-first", "three" "third", "twelve" "twelfth", "ninety"
    ''' "ninetieth", "nine" "ninth" and "eight" "eighth". Any other ending just gains "th", so
    ''' "seven" becomes "seventh" and "one thousand" becomes "one thousandth".
    ''' </summary>
    Private Function WordNumOrd(value As String, mode As String) As String

        Dim result As String = WordNum(value, mode)
        If result <> "" Then
            If result.EndsWith("one") Then
                result = result.Substring(0, result.Length - 3) & "first"
            ElseIf result.EndsWith("two") Then
                result = result.Substring(0, result.Length - 3) & "second"
            ElseIf result.EndsWith("three") Then
                result = result.Substring(0, result.Length - 5) & "third"
            ElseIf result.EndsWith("five") Then
                result = result.Substring(0, result.Length - 4) & "fifth"
            ElseIf result.EndsWith("eight") Then
                result &= "h"
            ElseIf result.EndsWith("twelve") Then
                result = result.Substring(0, result.Length - 2) & "fth"
            ElseIf result.EndsWith("y") Then
                result = result.Substring(0, result.Length - 1) & "ieth"
            ElseIf result.EndsWith("nine") Then
                result = result.Substring(0, result.Length - 1) & "th"
            Else
                result &= "th"
            End If
        End If
        Return result

    End Function

    ''' <summary>
    ''' Spells a whole number from 1 to 9999 in one of six modes. Odd modes join tens and units with
    ''' a hyphen, even modes with a space. Modes 1 and 2 count in hundreds, so 1945 is "nineteen
    ''' hundred and forty-five". Modes 3 and 4 keep "hundred and" only when the last two digits are
    ''' under 10: "nineteen forty-five" but "nineteen hundred and five". Modes 5 and 6 use
    ''' thousands: "one thousand nine hundred and forty-five". Non-numeric or out-of-range input
    ''' gives "".
    ''' </summary>
    Private Function WordNum(value As String, mode As String) As String

        Dim result As String
        If Not IsNumeric(value) Or Not IsNumeric(mode) Then
            result = ""
        Else
            Dim WordMode As Integer = CInt(mode)
            If WordMode < 1 Or WordMode > 6 Then
                result = ""
            Else
                ' CInt rounds a fractional value, so "3.5" is used as 4.
                Dim Number As Integer = CInt(value)
                If Number > 9999 Or Number < 1 Then
                    result = ""
                Else
                    ' Tens holds the last two digits. In modes 1 to 4, Hundreds is everything
                    ' above them and can reach 99, so 9999 in mode 2 is "ninety nine hundred and
                    ' ninety nine". When Tens is 0, the "zero" from TwoDigitString is dropped,
                    ' since Number is at least 1 and Hundreds is then at least 1.
                    Dim Tens As Integer = Number Mod 100
                    Dim TensText As String = TwoDigitString(Tens, WordMode)
                    Dim Hundreds As Integer = Number \ 100
                    Dim HundredsText As String = ""
                    If WordMode <= 4 Then
                        If Hundreds >= 1 Then
                            ' In VB And binds tighter than Or, so this reads WordMode <= 2 Or
                            ' (WordMode <= 4 And Tens < 10).
                            HundredsText = CStr(TwoDigitString(Hundreds, WordMode) & IIf(WordMode <= 2 Or WordMode <= 4 And Tens < 10, " hundred", ""))
                            If Tens > 0 Then
                                TensText = CStr(HundredsText & IIf(WordMode <= 2 Or WordMode <= 4 And Tens < 10, " and ", " ") & TensText)
                            Else
                                TensText = HundredsText
                            End If
                        End If
                    Else
                        ' Hundreds is recomputed without the thousands only when there are
                        ' thousands. 2005 gives "two thousand and five", since its Hundreds is 0,
                        ' and the trailing space of "two thousand " for 2000 is removed by the
                        ' Trim below.
                        Dim Thousands As Integer = Number \ 1000
                        Dim ThousandsText As String = ""
                        If Thousands > 0 Then
                            ThousandsText = WordDigit(Thousands) & " thousand "
                            Hundreds = (Number - Thousands * 1000) \ 100
                        End If
                        If Hundreds > 0 Then
                            ThousandsText = ThousandsText & WordDigit(Hundreds) & " hundred "
                        End If
                        TensText = CStr(ThousandsText & IIf(Tens > 0, IIf(Thousands > 0 Or Hundreds > 0, "and ", "") & TensText, ""))
                    End If
                    result = TensText.Trim()
                End If
            End If
        End If
        Return result

    End Function

    ''' <summary>
    ''' Values up to 20 map straight to one word; larger ones become a tens word plus a unit, joined
    ''' by "-" in modes 1, 3 and 5 and by a space otherwise. So 45 is "forty-five" or "forty five",
    ''' while 40 is just "forty".
    ''' </summary>
    Private Function TwoDigitString(t As Integer, mode As Integer) As String

        Dim result As String = ""
        If t <= 20 Then
            result = WordDigit(t)
        Else
            result = WordDigit((t \ 10) * 10)
            If t Mod 10 > 0 Then
                result = CStr(result & (IIf(mode = 1 Or mode = 3 Or mode = 5, "-", " ") & WordDigit(t Mod 10)))
            End If
        End If
        Return result

    End Function

    ''' <summary>
    ''' Gives words for 0 to 20 and for exact tens up to 90; any other value returns "". Irregular
    ''' tens are listed outright, since eight plus "ty" would give "eightty". 60, 70 and 90 recurse
    ''' on their digit and add "ty".
    ''' </summary>
    Private Function WordDigit(r As Integer) As String

        Dim result As String
        Select Case r
            Case 0
                result = "zero"
            Case 1
                result = "one"
            Case 2
                result = "two"
            Case 3
                result = "three"
            Case 4
                result = "four"
            Case 5
                result = "five"
            Case 6
                result = "six"
            Case 7
                result = "seven"
            Case 8
                result = "eight"
            Case 9
                result = "nine"
            Case 10
                result = "ten"
            Case 11
                result = "eleven"
            Case 12
                result = "twelve"
            Case 13
                result = "thirteen"
            Case 14
                result = "fourteen"
            Case 15
                result = "fifteen"
            Case 16
                result = "sixteen"
            Case 17
                result = "seventeen"
            Case 18
                result = "eighteen"
            Case 19
                result = "nineteen"
            Case 20
                result = "twenty"
            Case 30
                result = "thirty"
            Case 40
                result = "forty"
            Case 50
                result = "fifty"
            Case 80
                result = "eighty"
            Case 60, 70, 90
                result = WordDigit(r \ 10) & "ty"
            Case Else
                result = ""
        End Select
        Return result

    End Function

End Class
