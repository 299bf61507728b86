' Supplies text helpers for auto-text: escaping strings when rtf is set, turning a two-digit entry
' type code into a source-type word, reformatting a date according to a keyword, and producing
' fixed sample values for two example people. GetSourceTypeKeywordValue reads shared state from
' SourceEditInformation, Opt and frmMain as well as from its arguments. ExamplePerson passes its
' sample dates through ParseDateTag, so date keys in a sample are formatted the same way as real
' ones.
Partial Public Class clsAutoText
    ''' <summary>
    ''' Returns an empty string for every input; none of the parameters are read.
    ''' </summary>
    Public Function AutoTextColumnCensus(PersonIndex As Integer, Keyword2Value As String, SourceTemplateField As Boolean) As String
        Return ""
    End Function

    ''' <summary>
    ''' Escapes only when rtf is True and s is not Nothing; otherwise s comes back unchanged,
    ''' including Nothing.
    ''' </summary>
    Public Function EscapeString(ByVal s As String, ByVal rtf As Boolean) As String
        Dim outs As String
        If rtf And s IsNot Nothing Then
            ' Backslash is doubled first so the backslashes added for the later characters are not
            ' doubled again; "a|b\c" becomes "a\|b\\c".
            outs = s.Replace("\", "\\")
            outs = outs.Replace("|", "\|")
            outs = outs.Replace("<", "\<")
            outs = outs.Replace(">", "\>")
            outs = outs.Replace("*", "\*")
        Else
            outs = s
        End If

        Return (outs)
    End Function

    ''' <summary>
    ''' Like EscapeString but escapes only backslash and double quote, so He said "hi" becomes He
    ''' said \"hi\".
    ''' </summary>
    Public Function EscapeFunctionString(ByVal s As String, ByVal rtf As Boolean) As String
        Dim outs As String
        If rtf And s IsNot Nothing Then
            outs = s.Replace("\", "\\")
            outs = outs.Replace("""", "\""")
        Else
            outs = s
        End If

        Return (outs)
    End Function

    Public Function GetSourceTypeKeywordValue(CurrentEntryType As String,
                                              SourceConvert As Boolean,
                                              Optional CallingForm As Form = Nothing) As String
        Dim ThisEntryType As String = CurrentEntryType
        ' Code "10" takes its real type from SourceEditInformation, while CurrentEntryType keeps
        ' "10" so the census branch below can still tell the two cases apart.
        If ThisEntryType = "10" Then
            ThisEntryType = SourceEditInformation.SourceType
        End If

        Select Case ThisEntryType
            Case "01"
                If SourceConvert Then
                    ' With SourceConvert set, CallingForm must be a frmSourceConvert or the cast
                    ' fails; a census with nothing selected gives "Unknown".
                    If CType(CallingForm, frmSourceConvert).ddlCensus.SelectedItem IsNot Nothing Then
                        Return CType(CType(CallingForm, frmSourceConvert).ddlCensus.SelectedItem, clsCensus).RecordType
                    Else
                        Return "Unknown"
                    End If
                Else
                    ' Census wording comes from the edit information only when the original code
                    ' was "10"; a direct "01" uses the text of the main form's record type list.
                    If CurrentEntryType = "10" Then
                        If SourceEditInformation.CensusInfo IsNot Nothing Then
                            Return SourceEditInformation.CensusInfo.RecordType
                        Else
                            Return "Census"
                        End If
                    Else
                        Return frmMain.ddlRecordType.Text
                    End If
                End If

            Case "02"
                ' A stored option decides between the two words for code "02".
                If Opt.GetBooleanValue("ChristeningNotBaptism", "02") Then
                    Return "Christening"
                Else
                    Return "Baptism"
                End If

            Case "03"
                Return "Marriage"

            Case "04"
                Return "Death"

            Case "05"
                ' Option1Selected means burial; any other state gives "Cremation".
                If Not frmMain.ConBurialCremation.Option1Selected Then
                    Return "Cremation"
                Else
                    Return "Burial"
                End If

            Case "06"
                Return "Birth"

            Case "08"
                Return "Monumental Inscription"

            Case "07"
                Return "Will/Probate"

            ' Any code not listed, including an edit-information type outside the list, yields
            ' "Unknown".
            Case Else
                Return "Unknown"
        End Select
    End Function

    Public Function ParseDateTag(ThisDatestr As String, Keyword2Value As String) As String
        Dim ThisDate1, ThisDate2 As Date
        ParseDateTag = ""
        ' A string that cannot be normalised is returned as given only for an empty keyword; every
        ' other keyword gives "".
        If TryNormaliseToStandardGEDCOMDate(ThisDatestr, False) Then
            ThisDatestr = NormaliseToStandardGEDCOMDate(ThisDatestr)
            If Keyword2Value = "GEDCOMFORMAT" Then
                ParseDateTag = (ThisDatestr)
            Else
                ' Each part is returned only when the earliest and latest dates agree on it, so a
                ' keyword such as "YEAR" over a range spanning two years returns "".
                ReturnEarliestLatestDate(ThisDatestr, ThisDate1, ThisDate2)
                If Year(ThisDate1) = Year(ThisDate2) Then
                    If Keyword2Value = "YEAR" Then
                        ParseDateTag = (ThisDate1.ToString("yyyy"))
                    ElseIf Month(ThisDate1) = Month(ThisDate2) Then
                        Select Case Keyword2Value
                            Case "MONTH.NUM"
                                ' The trailing space makes "M" a custom format rather than the
                                ' standard month/day pattern; Trim removes it again. "d " at the
                                ' day keywords works the same way.
                                ParseDateTag = (ThisDate1.ToString("M ")).Trim
                            Case "MONTH.NUM2"
                                ParseDateTag = (ThisDate1.ToString("MM ")).Trim
                            Case "MONTH.SHORT"
                                ParseDateTag = (ThisDate1.ToString("MMM ")).Trim
                            Case "MONTH.SHORT.CAPS"
                                ParseDateTag = (ThisDate1.ToString("MMM ").ToUpper).Trim
                            Case "MONTH.FULL"
                                ParseDateTag = (ThisDate1.ToString("MMMM ")).Trim
                            Case "MONTH.FULL.CAPS"
                                ParseDateTag = (ThisDate1.ToString("MMMM ").ToUpper).Trim
                            Case ""
                                ' For an empty keyword this month-and-year text stands only if the
                                ' days differ; matching days overwrite it with the full date
                                ' below.
                                ParseDateTag = (ThisDate1.ToString("MMM yyyy"))
                        End Select
                        If ThisDate1.Day = ThisDate2.Day Then
                            If Keyword2Value = "DAY" Then
                                ParseDateTag = ThisDate1.ToString("d ").Trim
                            ElseIf Keyword2Value = "DAY2" Then
                                ParseDateTag = ThisDate1.ToString("dd ").Trim
                            ElseIf Keyword2Value = "DAY.ORD" Then
                                ParseDateTag = ThisDate1.ToString("d ").Trim
                                ' 1, 21 and 31 get "st" while 11 falls through to "th"; likewise
                                ' 12 and 13, so 21 becomes "21st" and 12 becomes "12th".
                                If ParseDateTag.EndsWith("1") And Not ParseDateTag.EndsWith("11") Then
                                    ParseDateTag &= "st"
                                ElseIf ParseDateTag.EndsWith("2") And Not ParseDateTag.EndsWith("12") Then
                                    ParseDateTag &= "nd"
                                ElseIf ParseDateTag.EndsWith("3") And Not ParseDateTag.EndsWith("13") Then
                                    ParseDateTag &= "rd"
                                Else
                                    ParseDateTag &= "th"
                                End If
                            ElseIf Keyword2Value = "" Then
                                ParseDateTag = (ThisDate1.ToString("d MMM yyyy"))
                            End If

                        End If
                    Else
                        If Keyword2Value = "" Then
                            ' Same year but different months: only an empty keyword yields text,
                            ' taken from ConvertToQDateIfPossible on the normalised string.
                            ParseDateTag = ConvertToQDateIfPossible(ThisDatestr)
                        End If
                    End If
                Else
                    If Keyword2Value = "" Then
                        ' Years differ: an empty keyword returns the normalised string, not the
                        ' original input.
                        ParseDateTag = ThisDatestr
                    End If
                End If
            End If
        Else
            If Keyword2Value = "" Then
                ParseDateTag = ThisDatestr
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns fixed sample values for the two main individuals so a template can be previewed; any
    ''' other individual type returns "".
    ''' </summary>
    Private Function ExamplePerson(SubKey As String, Individualtype As EnumIndividualType) As String
        ExamplePerson = ""
        ' An empty key is treated as "FULL", giving the full name.
        If SubKey = "" Then SubKey = "FULL"
        If Individualtype = EnumIndividualType.IndMain1 Then
            Select Case SubKey
                Case "SN_GN" : Return "Jones, Alan John"
                Case "SN_GN.CAPS" : Return "JONES, Alan John"
                Case "FULL" : Return "Alan John Jones"
                Case "FULL.CAPS" : Return "Alan John JONES"
                Case "SN" : Return "Jones"
                Case "SN.CAPS" : Return "JONES"
                Case "SN_ORIGINAL" : Return "Jones"
                Case "SN_ORIGINAL.CAPS" : Return "JONES"
                Case "GN" : Return "Alan John"
                Case "GN.CAPS" : Return "ALAN JOHN"
                Case "GN_INIT" : Return "Alan J"
                Case "GN_INIT.CAPS" : Return "ALAN J"
                Case "GN_INIT.PERIODS" : Return "Alan J."
                Case "GN_INIT.CAPSPERIODS" : Return "ALAN J."
                Case "INIT" : Return "A"
                Case "INIT.PERIODS" : Return "A."
                Case "ID" : Return "145"
                Case "GENDER" : Return "male"
                Case "GENDER.HISHER" : Return "his"
                Case "GENDER.FATHERMOTHER" : Return "father"
                Case "GENDER.SONDAUGHTER" : Return "son"
                Case "GENDER.BOYGIRL" : Return "boy"
                Case "GENDER.HUSBANDWIFE" : Return "husband"
                Case "GENDER.WIDOWERWIDOW" : Return "widower"
                Case "OCCUPATION" : Return "Farmer"
                Case "AGE.SHORT" : Return "25y"
                Case "AGE.LONG" : Return "25 yrs"
                Case "BIRTHPLACE.PLACE" : Return "Middlewich, Cheshire, England"
                Case "BIRTHPLACE.PLACE.SHORT" : Return "Middlewich"
                Case "BIRTHPLACE.PLACE.MEDIUM" : Return "Middlewich, Cheshire"
                Case "WILLPLACE.PLACE" : Return "Middlewich, Cheshire, England"
                Case "WILLPLACE.PLACE.SHORT" : Return "Middlewich"
                Case "WILLPLACE.PLACE.MEDIUM" : Return "Middlewich, Cheshire"
                Case "PROBATEPLACE.PLACE" : Return "Middlewich, Cheshire, England"
                Case "PROBATEPLACE.PLACE.SHORT" : Return "Middlewich"
                Case "PROBATEPLACE.PLACE.MEDIUM" : Return "Middlewich, Cheshire"
                Case "Index" : Return "1"
                Case "CAUSEOFDEATH" : Return "Heart failure"
                Case Else

                    ' Splits at the first dot only, so "BIRTHDATE.MONTH.SHORT" gives "BIRTHDATE"
                    ' and "MONTH.SHORT", and the rest is passed whole to ParseDateTag as its
                    ' keyword.
                    Dim w() As String = SubKey.Split(New Char() {"."c}, 2)
                    If w(0) = "BIRTHDATE" Then
                        ExamplePerson = "20 Oct 1825"
                        ' Without a suffix the raw sample date is returned; "BIRTHDATE.YEAR" gives
                        ' "1825" and "BIRTHDATE.DAY.ORD" gives "20th".
                        If w.GetUpperBound(0) = 1 Then
                            ExamplePerson = ParseDateTag(ExamplePerson, w(1))
                        End If
                    ElseIf w(0) = "DEATHDATE" Or w(0) = "WILLDATE" Or w(0) = "PROBATEDATE" Then
                        ExamplePerson = "29 Mar 1851"
                        If w.GetUpperBound(0) = 1 Then
                            ExamplePerson = ParseDateTag(ExamplePerson, w(1))
                        End If
                    End If

            End Select
        ElseIf Individualtype = EnumIndividualType.IndMain2 Then
            ' The second person has fewer keys, and no date keys, so anything else, including
            ' place, age and occupation keys, returns "".
            Select Case SubKey
                Case "SN_GN" : Return "Smith, Jane Alice"
                Case "SN_GN.CAPS" : Return "SMITH, Jane Alice"
                Case "FULL" : Return "Jane Alice Smith"
                Case "FULL.CAPS" : Return "Jane Alice SMITH"
                Case "SN" : Return "Smith"
                Case "SN.CAPS" : Return "SMITH"
                ' The original surname differs from the current one here, so templates using
                ' SN_ORIGINAL show a visible difference in the preview.
                Case "SN_ORIGINAL" : Return "Green"
                Case "SN_ORIGINAL.CAPS" : Return "GREEN"
                Case "GN" : Return "Jane Alice"
                Case "GN.CAPS" : Return "JANE ALICE"
                Case "GN_INIT" : Return "Jane A"
                Case "GN_INIT.CAPS" : Return "JANE A"
                Case "GN_INIT.PERIODS" : Return "Jane A."
                Case "GN_INIT.CAPSPERIODS" : Return "JANE A."
                Case "INIT" : Return "J A"
                Case "INIT.PERIODS" : Return "J. A."
                Case "GENDER" : Return "female"
                Case "ID" : Return "103"
                Case "CAUSEOFDEATH" : Return "Heart failure"
            End Select
        End If
    End Function

End Class
