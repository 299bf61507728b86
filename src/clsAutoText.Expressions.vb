' Expands autotext template text: ParseExpression walks the string character by character and
' copies plain characters to its output. It hands each "{" to ParseKeyWord and each "=" to
' ParseFunction, while a doubled "{{" or "==" yields one literal character. ParseKeyWord calls
' ParseExpression back for the parts of a "[" condition, so the two recurse. They share
' AutoTextExecuteValues, where each callee stores how many characters it consumed
' (ExpressionLength, Keywordlength, FunctionLength) for the caller to skip. Errors go into
' AutoTextError, whose StartPos is shifted to stay relative to the outer string.
Option Explicit On
Imports System.Collections.Generic

Partial Public Class clsAutoText


    ''' <summary>
    ''' Appends the expansion of s to ReturnExpression up to the first unescaped StopChar and sets
    ''' ExpressionLength to that character's index, so the stop character itself is not consumed;
    ''' with s = "ab]c" and StopChar "]" it appends "ab" and sets 2.
    ''' </summary>
    Private Sub ParseExpression(ByRef AutoTextExecuteValues As clsAutoTextExecuteValues, s As String, StopChar As Char, ByRef AutoTextError As clsAutoTextError, ByRef ReturnExpression As String)


        Dim i As Integer = 0
        Dim StopCheck As Boolean = False

        While i < s.Length
            ' On the last character a "{" or "=" cannot start an escape or keyword, so StopCheck
            ' makes it fall through and be copied literally, which also keeps the Substring(i + 1,
            ' 1) lookahead inside the string.
            If i = s.Length - 1 Then
                StopCheck = True
            End If

            Dim Character As Char = s.Substring(i, 1)


            ' While a comment is open, every character up to and including the next line feed is
            ' dropped.
            If AutoTextExecuteValues.CommentOn Then

                If Character = vbLf Then AutoTextExecuteValues.CommentOn = False
                i += 1

            Else

                ' With tidying on, a space is skipped when the output already ends in one, so runs
                ' of spaces collapse to one.
                If AutoTextExecuteValues.TidyOn And Character = " " And ReturnExpression <> "" AndAlso ReturnExpression.Substring(ReturnExpression.Length - 1, 1) = " " Then

                    'Do Nothing

                    i += 1

                ElseIf Character = StopChar Then

                    AutoTextExecuteValues.ExpressionLength = i

                    Exit Sub

                ElseIf Character = "{" And Not StopCheck Then

                    If s.Substring(i + 1, 1) = "{" Then

                        ReturnExpression = ReturnExpression & "{"
                        i += 2

                    Else

                        Dim KeywordReturnExpression As String = ""
                        Dim EndofString As Boolean = True

                        ' EndofString is True when an error was already recorded, so only an error
                        ' raised inside this keyword, whose StartPos is relative to the substring
                        ' beginning at i, gets shifted by i.
                        EndofString = IIf(AutoTextError.ErrorCode <> 0, True, False)

                        ParseKeyWord(AutoTextExecuteValues, s.Substring(i, s.Length - i), AutoTextError, KeywordReturnExpression)


                        If AutoTextError.ErrorCode <> 0 And EndofString = False Then AutoTextError.StartPos += i

                        ' Drops the keyword result's leading space when the output already ends in
                        ' a space, matching the collapsing above.
                        If AutoTextExecuteValues.TidyOn And KeywordReturnExpression <> "" AndAlso KeywordReturnExpression.Substring(0, 1) = " " And ReturnExpression <> "" AndAlso ReturnExpression.Substring(ReturnExpression.Length - 1, 1) = " " Then
                            KeywordReturnExpression = KeywordReturnExpression.Substring(1)
                        End If

                        ReturnExpression = ReturnExpression & KeywordReturnExpression
                        ' Keywordlength covers the whole keyword including both braces, so i lands
                        ' just past the closing brace.
                        i += AutoTextExecuteValues.Keywordlength


                    End If


                ElseIf Character = "=" And Not StopCheck Then

                    If s.Substring(i + 1, 1) = "=" Then

                        ReturnExpression = ReturnExpression & "="
                        i += 2

                    Else

                        Dim FunctionReturnExpression As String = ""

                        Dim EndofString As Boolean = True

                        EndofString = IIf(AutoTextError.ErrorCode <> 0, True, False)

                        ParseFunction(AutoTextExecuteValues, s.Substring(i, s.Length - i), AutoTextError, FunctionReturnExpression)

                        If AutoTextError.ErrorCode <> 0 And EndofString = False Then AutoTextError.StartPos += i

                        If AutoTextExecuteValues.TidyOn And FunctionReturnExpression <> "" AndAlso FunctionReturnExpression.Substring(0, 1) = " " And ReturnExpression <> "" AndAlso ReturnExpression.Substring(ReturnExpression.Length - 1, 1) = " " Then
                            FunctionReturnExpression = FunctionReturnExpression.Substring(1)
                        End If

                        ReturnExpression = ReturnExpression & FunctionReturnExpression
                        i += AutoTextExecuteValues.FunctionLength

                    End If

                Else

                    ReturnExpression = ReturnExpression & Character
                    i += 1

                End If

            End If

            ' Outside debug mode the whole generation is bounded by autoTextTimer, and after 5000
            ' ms an error is recorded and parsing stops.
            If DebugMode = False And autoTextTimer.ElapsedMilliseconds > 5000 Then
                AutoTextError.RecordAutoTextError(6, "Timed out when generating autotext - check if loops are overrunning.", 0, i)
                Exit Sub
            End If

        End While

        ' Reaching the end without the stop character is an error unless StopChar has character
        ' code 0.
        If Asc(StopChar) <> 0 Then
            AutoTextError.RecordAutoTextError(6, "Missing '" & StopChar & "' character", 0, i)
        End If

        ' Here i equals s.Length, so the caller consumes the rest of the string.
        AutoTextExecuteValues.ExpressionLength = i


    End Sub

    ''' <summary>
    ''' s begins at the opening "{"; the text up to the matching "}" is resolved as a keyword, so
    ''' "{NAME} x" gives Key "NAME" and Keywordlength 6.
    ''' </summary>
    Private Sub ParseKeyWord(ByRef AutoTextExecuteValues As clsAutoTextExecuteValues,
                             s As String, ByRef AutoTextError As clsAutoTextError,
                             ByRef KeywordReturnExpression As String)

        Dim i As Integer = 0
        KeywordReturnExpression = ""


        ' An unknown entry type only shows a message, and parsing carries on.
        If AutoTextExecuteValues.CurrentEntryType <> "01" And
            AutoTextExecuteValues.CurrentEntryType <> "02" And
            AutoTextExecuteValues.CurrentEntryType <> "10" And
            AutoTextExecuteValues.CurrentEntryType <> "03" And
            AutoTextExecuteValues.CurrentEntryType <> "04" And
            AutoTextExecuteValues.CurrentEntryType <> "05" And
            AutoTextExecuteValues.CurrentEntryType <> "06" And
            AutoTextExecuteValues.CurrentEntryType <> "08" And
            AutoTextExecuteValues.CurrentEntryType <> "07" Then
            ASMessageBox("Unknown Source Type - need to develop autotext support for this type", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)

        End If

        Dim Key As String

        Dim KeywordString As String = ""

        While i < s.Length

            Dim Character As Char = s.Substring(i, 1)

            KeywordString = KeywordString & Character

            If Character = "}" Then

                ' i of 1 means "{}" with an empty key, which falls through to the not-recognised
                ' error after the loop.
                If i <= 1 Then
                    Exit While
                End If

                Dim Topic = ""
                Dim KeywordCode = ""
                Dim FormatCode = ""

                Key = KeywordString.Substring(1, KeywordString.Length - 2)

                For Each Keyword As classKeyWord In KeyWordList


                    ' Only top-level keywords are tried, and the first one that sets Topic is
                    ' used.
                    If Keyword.TopLevel Then

                        Keyword.GetKeywordMatch(Key, Topic, KeywordCode, FormatCode, KeyWordList)

                        If Topic <> "" Then
                            Exit For
                        End If

                    End If
                Next

                If Topic <> "" Then

                    KeywordReturnExpression = ResolveKeyWordValue(AutoTextExecuteValues, Topic, KeywordCode, FormatCode)
                    AutoTextExecuteValues.Keywordlength = i + 1

                    Exit Sub

                Else
                    ' An unknown keyword still consumes through the "}", so the caller resumes
                    ' after it, but it adds no text.
                    AutoTextError.RecordAutoTextError(1, "Keyword not recognised", 0, i + 1)
                    KeywordReturnExpression = ""
                    AutoTextExecuteValues.Keywordlength = i + 1
                    Exit Sub

                End If

            ElseIf Character = "[" Then

                ' A "[" opens a condition only after a name of at least two characters and only
                ' for the four names below; otherwise scanning stops and the keyword is reported
                ' as unrecognised.
                If i <= 2 Then
                    Exit While
                End If

                Dim ConditionKeyword As String = s.Substring(1, i - 1)

                If ConditionKeyword <> "ASSOCLIST" And ConditionKeyword <> "STEMPLATE" And ConditionKeyword <> "PERSON" And ConditionKeyword <> "CELL" Then
                    Exit While
                End If

                Dim CellConditionExpression As String = ""

                If ConditionKeyword = "CELL" Then

                    ' CELL conditions take the form CELL[first%second]: the part before "%" is
                    ' expanded and appended with its "%", and i moves onto the "%"; for
                    ' "{CELL[a%b]}" the "[" is at 5, the first part has length 1 and i becomes 7.
                    ParseExpression(AutoTextExecuteValues, s.Substring(i + 1), "%", AutoTextError, CellConditionExpression)

                    If AutoTextError.ErrorCode <> 0 Then

                        KeywordReturnExpression = ""
                        AutoTextExecuteValues.Keywordlength = i + 1
                        Exit Sub

                    End If

                    If AutoTextExecuteValues.TidyOn And KeywordReturnExpression <> "" AndAlso KeywordReturnExpression.Substring(0, 1) = " " And KeywordString <> "" AndAlso KeywordString.Substring(KeywordString.Length - 1, 1) = " " Then
                        KeywordReturnExpression = KeywordReturnExpression.Substring(1)
                    End If

                    KeywordString = KeywordString & CellConditionExpression & "%"

                    i = i + AutoTextExecuteValues.ExpressionLength + 1

                End If

                CellConditionExpression = ""

                ' The condition up to "]" is expanded and its result, not its raw text, goes into
                ' KeywordString; in the example i moves from 7 to 8, the loop's increment reaches
                ' the "]" at 9, and the final Key is "CELL[a%b]".
                ParseExpression(AutoTextExecuteValues, s.Substring(i + 1), "]", AutoTextError, CellConditionExpression)

                If AutoTextError.ErrorCode <> 0 Then

                    KeywordReturnExpression = ""
                    AutoTextExecuteValues.Keywordlength = i + 1
                    Exit Sub

                End If

                KeywordString = KeywordString & CellConditionExpression

                i += AutoTextExecuteValues.ExpressionLength

            End If

            i += 1


        End While

        ' Running out of text without a "}" records an error, returns the raw remainder as the
        ' result and consumes all of s.
        AutoTextError.RecordAutoTextError(1, "Keyword not recognised", 0, s.Length)
        KeywordReturnExpression = s
        AutoTextExecuteValues.Keywordlength = s.Length

    End Sub
    ''' <summary>
    ''' Returns the _RTFWidths entry at the integer value of Width; a non-numeric Width makes CInt
    ''' throw.
    ''' </summary>
    Private Function CalculateColumnWidth(Width As String) As String
        Return _RTFWidths(CInt(Width))

    End Function

End Class
