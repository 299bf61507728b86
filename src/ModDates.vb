' Reads, checks and rewrites genealogy dates in GEDCOM text form, such as "12 MAR 1850", "ABT
' 1850" or "BET JAN 1850 AND MAR 1850", and derives ages, birth dates and death dates from them.
' ParseDate is the hub. It fills a strucDate by trying these forms in order: plain date, bracketed
' phrase, FROM/TO period, BET/AFT/BEF range, ABT/EST/CAL approximation, INT interpretation. Each
' of these hands its inner date text to ParseDate_IsDate. The normalise functions first match
' free-form input against the en-US format tables, whose day/month order follows the ShortDateDDMM
' option, and only then pass the text to ParseDate_IsDate. Public helpers turn the parsed struct
' into bounds, descriptions and ages, and ReturnAgeParts supplies the age arithmetic in
' ReturnBirthDate.
Imports System.Globalization

Module ModDates


    Private Function ASDateSerial(Yearnum As Integer, Monthnum As Integer, Daynum As Integer) As Date
        ' Builds a "yyyy-MM-dd" string and lets CDate read it, so (1751, 2, 28) becomes
        ' "1751-02-28". CDate throws on an impossible day, so callers pass only days already
        ' checked with IsDateDayMonthYear or LastDay, or fixed safe values.
        Return CDate(Format(Yearnum, "0000") & "-" & Format(Monthnum, "00") & "-" & Format(Daynum, "00"))
    End Function


    ''' <summary>
    ''' Result of parsing one date string. IsGEDCOMDate means the text was recognised. IsRealDate
    ''' means it has calendar bounds. ExactDate chooses between RealDate for a full day-month-year
    ''' and the MinDate/MaxDate span otherwise. JulianDoubleDate marks a year such as "1750/51".
    ''' DateDescription is the readable text, and DateDescriptionStart is a lead-in that only phrase
    ''' dates set.
    ''' </summary>
    Private Structure strucDate
        Dim GEDCOMDate As String
        Dim IsGEDCOMDate As Boolean
        Dim IsRealDate As Boolean
        Dim ExactDate As Boolean
        Dim RealDate As Date
        Dim MaxDate As Date
        Dim MinDate As Date
        Dim JulianDoubleDate As Boolean
        Dim DateDescription As String
        Dim DateDescriptionStart As String
        Dim Parts As String()

        ''' <summary>
        ''' Resets text and flags only; RealDate, MinDate, MaxDate and Parts keep any earlier
        ''' values, so readers must go by IsRealDate and ExactDate before using the dates.
        ''' </summary>
        Sub Clear()
            GEDCOMDate = ""
            IsGEDCOMDate = False
            IsRealDate = False
            ExactDate = False
            JulianDoubleDate = False
            DateDescription = ""
            DateDescriptionStart = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Full day-month-year patterns. The named-month rows are the same in both tables; only the
    ''' numeric rows differ, so "03/12/1850" reads as 3 December here and as 12 March in the mmdd
    ''' table.
    ''' </summary>
    Private dateformatddmm() As String = {
    "d MMM yyyy", "dd MMM yyyy", "d MMMM yyyy", "dd MMMM yyyy",
    "d/M/yyyy", "d/MM/yyyy", "dd/M/yyyy", "dd/MM/yyyy", "d-M-yyyy", "d-MM-yyyy", "dd-M-yyyy", "dd-MM-yyyy",
    "d M yyyy", "d MM yyyy", "dd M yyyy", "dd MM yyyy",
    "MMM d yyyy", "MMM dd yyyy", "MMMM d  yyyy", "MMMM dd yyyy"}

    Private dateformatmmdd() As String = {
    "d MMM yyyy", "dd MMM yyyy", "d MMMM yyyy", "dd MMMM yyyy",
    "M/d/yyyy", "MM/d/yyyy", "M/dd/yyyy", "MM/dd/yyyy", "M-d-yyyy", "MM-d-yyyy", "M-dd-yyyy", "MM-dd-yyyy",
    "M d yyyy", "MM d yyyy", "M dd yyyy", "MM dd yyyy",
    "MMM d yyyy", "MMM dd yyyy", "MMMM d  yyyy", "MMMM dd yyyy"}

    ''' <summary>
    ''' Month-year and bare-year patterns; the "yyyy" entry lets a plain "1850" pass the inexact
    ''' check, which is why callers test IsNumeric before rewriting.
    ''' </summary>
    Private dateformatddmmNotExact() As String = {
    "MMM yyyy", "MMM yyyy", "MMMM yyyy", "MMMM yyyy",
    "M/yyyy", "MM/yyyy", "M-yyyy", "MM-yyyy", "M yyyy", "MM yyyy",
    "yyyy"}

    Private dateformatmmddNotExact() As String = {
        "MMM yyyy", "MMM yyyy", "MMMM yyyy", "MMMM yyyy",
        "M/yyyy", "MM/yyyy", "M-yyyy", "MM-yyyy", "M yyyy", "MM yyyy",
        "yyyy"}

    ''' <summary>
    ''' Returns the input rewritten into the canonical GEDCOM form ParseDate_IsDate accepts, or ""
    ''' when nothing fits. Qualified forms such as ABT, BEF or non-quarter BET ranges end up as ""
    ''' because, after the quarter step, only ParseDate_IsDate is consulted.
    ''' </summary>
    Public Function NormaliseToStandardGEDCOMDate(GedcomDate As String) As String
        GedcomDate = GedcomDate.ToUpper
        ' And evaluates both sides, so the ByRef quarter rewrite of GedcomDate runs even when the
        ' entry-type test is false. "Q2 1850" comes back as "BET APR 1850 AND JUN 1850".
        If CurrentEntryType <> "01" And ConvertQuarterDateToGedcom(GedcomDate) Then
            Return GedcomDate
        End If
        ' Dotted numeric dates are turned into slashed ones so the slash patterns in the format
        ' tables can match them, e.g. "12.03.1850" becomes "12/03/1850".
        GedcomDate = GedcomDate.Replace(".", "/")
        If IsDateNew(GedcomDate) Then
            ' A full date in any listed pattern is rewritten as day, upper-case month abbreviation
            ' and four-digit year, e.g. "12 MAR 1850".
            Return ConvertDateToGEDCOMDate(DateValueNew(GedcomDate))
        End If
        ' Month-year input such as "3/1850" becomes "MAR 1850". A bare numeric year is left as it
        ' is, since ParseDate_IsDate already reads it.
        If IsDateNew(GedcomDate, False) Then
            If Not IsNumeric(GedcomDate) Then
                Dim tempdate As Date = DateValueNew(GedcomDate, False)
                GedcomDate = GedcomMonthName(tempdate.Month) & " " & tempdate.Year.ToString
            End If
        End If

        Dim temp As New strucDate
        GedcomDate = GedcomDate.ToUpper.Trim
        temp.Clear()
        temp.GEDCOMDate = GedcomDate
        If ParseDate_IsDate(temp) Then Return temp.GEDCOMDate

        ' Handles a Julian double-year suffix. For "12/03/1750/51", the "/51" is cut, "12/03/1750"
        ' becomes "12 MAR 1750" (with ShortDateDDMM set), and the suffix is put back to give "12
        ' MAR 1750/51".
        Dim tempstring As String = GedcomDate
        If GedcomDate.Length >= 5 AndAlso GedcomDate.Substring(GedcomDate.Length - 3, 1) = "/" Then
            tempstring = GedcomDate.Substring(0, GedcomDate.Length - 3)
            If IsDateNew(tempstring) Then tempstring = ConvertDateToGEDCOMDate(DateValueNew(tempstring))
        End If
        temp.Clear()
        temp.GEDCOMDate = tempstring
        If Not ParseDate_IsDate(temp) Then Return ""
        ' No suffix was cut, so the single parse above is the answer.
        If tempstring = GedcomDate Then Return temp.GEDCOMDate
        temp.Clear()
        temp.GEDCOMDate = tempstring & GedcomDate.Substring(GedcomDate.Length - 3, 3)
        If ParseDate_IsDate(temp) Then Return temp.GEDCOMDate
        Return ""

    End Function

    ''' <summary>
    ''' Turns a BET range that spans exactly one calendar quarter back into its short form, e.g.
    ''' "BET JAN 1850 AND MAR 1850" gives "Q1 1850". Any other input is returned unchanged; the "BET
    ''' " test is case-sensitive.
    ''' </summary>
    Public Function ConvertToQDateIfPossible(GedcomDate As String) As String
        If GedcomDate.StartsWith("BET ") Then
            Dim temp As strucDate = ParseDate(GedcomDate)
            If temp.DateDescription.ToUpper.StartsWith("Q") Then
                GedcomDate = temp.DateDescription
            End If
        End If
        Return GedcomDate
    End Function

    ''' <summary>
    ''' Rewrites "Q1 1850" to "Q4 1850" in place into the matching BET month range and returns True.
    ''' It also returns True, leaving the string unchanged, for a BET range that ParseDate already
    ''' reads as a quarter. Everything else returns False.
    ''' </summary>
    Public Function ConvertQuarterDateToGedcom(ByRef GedcomDate As String) As Boolean
        Dim OK As Boolean = False
        If GedcomDate.StartsWith("Q1 ") Or GedcomDate.StartsWith("Q2 ") Or GedcomDate.StartsWith("Q3 ") Or GedcomDate.StartsWith("Q4 ") Then
            ' Allows "Qn " plus one to four characters, and the tail after the space must be
            ' numeric.
            If GedcomDate.Length >= 4 And GedcomDate.Length <= 7 Then
                If IsNumeric(GedcomDate.Substring(3)) Then
                    Dim Y As String = GedcomDate.Substring(3).Trim
                    Dim Q As String = GedcomDate.Substring(0, 2)
                    Select Case Q
                        Case "Q1"
                            GedcomDate = "BET JAN " & Y & " AND MAR " & Y
                        Case "Q2"
                            GedcomDate = "BET APR " & Y & " AND JUN " & Y
                        Case "Q3"
                            GedcomDate = "BET JUL " & Y & " AND SEP " & Y
                        Case "Q4"
                            GedcomDate = "BET OCT " & Y & " AND DEC " & Y
                    End Select
                    OK = True
                End If
            End If
        Else
            If GedcomDate.StartsWith("BET ") Then
                Dim DateStruc As strucDate = ParseDate(GedcomDate)
                If DateStruc.DateDescription.StartsWith("Q") Then OK = True
            End If
        End If
        Return OK
    End Function

    ''' <summary>
    ''' Boolean twin of NormaliseToStandardGEDCOMDate that follows the same steps. With ExactDate
    ''' set, it accepts only results that carry a full day, month and year, and it skips the
    ''' month-year rewrite. GedcomDate is ByVal, so the caller's text is never altered.
    ''' </summary>
    Public Function TryNormaliseToStandardGEDCOMDate(GedcomDate As String, ExactDate As Boolean) As Boolean
        GedcomDate = GedcomDate.ToUpper
        If CurrentEntryType <> "01" And ConvertQuarterDateToGedcom(GedcomDate) Then
            Return True
        End If
        GedcomDate = GedcomDate.Replace(".", "/")
        ' Every exact pattern contains a day, so a match here satisfies ExactDate as well.
        If IsDateNew(GedcomDate) Then Return True
        If Not ExactDate Then
            If IsDateNew(GedcomDate, False) Then
                If Not IsNumeric(GedcomDate) Then
                    Dim tempdte As Date = DateValueNew(GedcomDate, False)
                    GedcomDate = GedcomMonthName(tempdte.Month) & " " & tempdte.Year.ToString
                End If
            End If
        End If

        Dim ASDate As New strucDate
        GedcomDate = GedcomDate.ToUpper.Trim
        ASDate.Clear()
        ASDate.GEDCOMDate = GedcomDate
        If ParseDate_IsDate(ASDate) Then
            If ExactDate Then
                If ASDate.ExactDate Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End If

        Dim dateTemp As String = GedcomDate
        If GedcomDate.Length >= 5 AndAlso GedcomDate.Substring(GedcomDate.Length - 3, 1) = "/" Then
            dateTemp = GedcomDate.Substring(0, GedcomDate.Length - 3)
            If IsDateNew(dateTemp) Then dateTemp = ConvertDateToGEDCOMDate(DateValueNew(dateTemp))
        End If
        ASDate.Clear()
        ASDate.GEDCOMDate = dateTemp
        If Not ParseDate_IsDate(ASDate) Then Return False
        If dateTemp = GedcomDate Then
            If ExactDate Then
                If ASDate.ExactDate Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End If
        ASDate.Clear()
        ASDate.GEDCOMDate = dateTemp & GedcomDate.Substring(GedcomDate.Length - 3, 3)
        If ParseDate_IsDate(ASDate) Then
            If ExactDate Then
                If ASDate.ExactDate Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End If

        Return False

    End Function


    ''' <summary>
    ''' Uses the normalised form so quarter and free-form input are read too. For "Q2 1850"
    ''' ActualDate becomes 1 April 1850.
    ''' </summary>
    Public Function GetDateFromGEDCOMDate(GEDCOMDate As String, ByRef ActualDate As Date) As Boolean
        '**returns false if GEDCOMDate can't be converted to a date. If GEDCOMDate is a date range the earliest date is returned.
        GetDateFromGEDCOMDate = False
        Dim LatestDate As Date
        If Not TryNormaliseToStandardGEDCOMDate(GEDCOMDate, False) Then Exit Function
        ReturnEarliestLatestDate(NormaliseToStandardGEDCOMDate(GEDCOMDate.Trim), ActualDate, LatestDate)
        GetDateFromGEDCOMDate = True
    End Function

    ''' <summary>
    ''' True only when both dates fall within a single year and the years agree. "ABT 1850" and "12
    ''' MAR 1850" match, but "BET 1850 AND 1851" fails because its span covers two years.
    ''' </summary>
    Function YearsMatchGEDCOM(Date1 As String, Date2 As String) As Boolean
        Dim ASDate As strucDate = ParseDate(Date1)
        If ASDate.IsRealDate Then
            If ASDate.ExactDate Then
                ' For an exact date only RealDate is meaningful, so it is copied into MinDate to
                ' let the comparison below use one field.
                ASDate.MinDate = ASDate.RealDate
            Else
                If ASDate.MinDate.Year <> ASDate.MaxDate.Year Then Return False
            End If
            Dim ASDate2 As strucDate = ParseDate(Date2)
            If ASDate2.IsRealDate Then
                If ASDate2.ExactDate Then
                    ASDate2.MinDate = ASDate2.RealDate
                Else
                    If ASDate2.MinDate.Year <> ASDate2.MaxDate.Year Then Return False
                End If
            End If
            If ASDate.MinDate.Year = ASDate2.MinDate.Year Then Return True
        End If
        Return False
    End Function

    Public Function ReturnDateDescriptionFromGEDCOMDate(GedcomDate As String) As String
        If GedcomDate Is Nothing OrElse GedcomDate = "" Then Return ""
        Dim ASDate As strucDate = ParseDate(GedcomDate)
        Return ASDate.DateDescription
    End Function

    ''' <summary>
    ''' Yields the Date default (Nothing) unless the text is a full day-month-year that parses to a
    ''' real date.
    ''' </summary>
    Public Function DateFromGEDCOMExactDate(Datestr As String) As Date
        Dim ASdate As strucDate = ParseDate(Datestr)
        If ASdate.IsRealDate And ASdate.ExactDate Then Return ASdate.RealDate Else Return Nothing
    End Function

    ''' <summary>
    ''' Both outputs are Nothing when the text has no real date. An exact date gives the same day
    ''' twice. "AFT 1850" gives 1 January 1850 and 31 December 9999.
    ''' </summary>
    Public Sub ReturnEarliestLatestDate(Datestr As String, ByRef EarliestDate As Date, ByRef LatestDate As Date)
        Dim ASDate As strucDate = ParseDate(Datestr)
        EarliestDate = Nothing
        LatestDate = Nothing
        If Not ASDate.IsRealDate Then Exit Sub
        If ASDate.ExactDate Then
            EarliestDate = ASDate.RealDate
            LatestDate = ASDate.RealDate
        Else
            EarliestDate = ASDate.MinDate
            LatestDate = ASDate.MaxDate
        End If
    End Sub

    ''' <summary>
    ''' The en-US culture keeps month abbreviations English whatever the machine culture, and
    ''' upper-casing gives GEDCOM spelling: "d MMM yyyy" yields "5 MAR 1850".
    ''' </summary>
    Public Function FormatGEDCOMDate(TheDate As Date, FormatString As String) As String
        Return TheDate.ToString(FormatString, Globalization.CultureInfo.CreateSpecificCulture("en-US")).ToUpper
    End Function

    ''' <summary>
    ''' Day is not padded but the year is, so 5 March 850 becomes "5 MAR 0850".
    ''' </summary>
    Public Function ConvertDateToGEDCOMDate(Thedate As Date) As String
        Return Thedate.Day.ToString & " " & GedcomMonthName(Thedate.Month) & " " & Format(Thedate.Year, "0000")
    End Function

    ''' <summary>
    ''' Returns "" for any number outside 1 to 12.
    ''' </summary>
    Public Function GedcomMonthName(monthnum As Integer) As String
        Select Case monthnum
            Case 1 : Return "JAN"
            Case 2 : Return "FEB"
            Case 3 : Return "MAR"
            Case 4 : Return "APR"
            Case 5 : Return "MAY"
            Case 6 : Return "JUN"
            Case 7 : Return "JUL"
            Case 8 : Return "AUG"
            Case 9 : Return "SEP"
            Case 10 : Return "OCT"
            Case 11 : Return "NOV"
            Case 12 : Return "DEC"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Tries the whole string against one format table; the ShortDateDDMM option decides day/month
    ''' order and Exact picks full-date versus month-year tables.
    ''' </summary>
    Private Function IsDateNew(Datestr As String, Optional Exact As Boolean = True) As Boolean
        If Exact Then
            If Opt.GetBooleanValue("ShortDateDDMM", "00") Then
                Return Date.TryParseExact(Datestr, dateformatddmm, New CultureInfo("en-US"), DateTimeStyles.AllowWhiteSpaces, Nothing)
            Else
                Return Date.TryParseExact(Datestr, dateformatmmdd, New CultureInfo("en-US"), DateTimeStyles.AllowWhiteSpaces, Nothing)
            End If
        Else
            If Opt.GetBooleanValue("ShortDateDDMM", "00") Then
                Return Date.TryParseExact(Datestr, dateformatddmmNotExact, New CultureInfo("en-US"), DateTimeStyles.AllowWhiteSpaces, Nothing)
            Else
                Return Date.TryParseExact(Datestr, dateformatmmddNotExact, New CultureInfo("en-US"), DateTimeStyles.AllowWhiteSpaces, Nothing)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same table choice as IsDateNew but returns the parsed value. On no match it returns Nothing,
    ''' the Date default, so callers test IsDateNew first.
    ''' </summary>
    Private Function DateValueNew(Datestr As String, Optional Exact As Boolean = True) As Date
        Dim ts As New Date
        If Exact Then
            If Opt.GetBooleanValue("ShortDateDDMM", "00") Then
                If Date.TryParseExact(Datestr, dateformatddmm, New CultureInfo("en-US"), DateTimeStyles.AllowWhiteSpaces, ts) Then
                    Return ts
                Else
                    Return Nothing
                End If
            End If
            If Date.TryParseExact(Datestr, dateformatmmdd, New CultureInfo("en-US"), DateTimeStyles.AllowWhiteSpaces, ts) Then
                Return ts
            Else
                Return Nothing
            End If
        Else
            If Opt.GetBooleanValue("ShortDateDDMM", "00") Then
                If Date.TryParseExact(Datestr, dateformatddmmNotExact, New CultureInfo("en-US"), DateTimeStyles.AllowWhiteSpaces, ts) Then
                    Return ts
                Else
                    Return Nothing
                End If
            End If
            If Date.TryParseExact(Datestr, dateformatmmddNotExact, New CultureInfo("en-US"), DateTimeStyles.AllowWhiteSpaces, ts) Then
                Return ts
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Counts completed years. From 15 Jun 1800 to 14 Jun 1850 the year gap is 50, the months are
    ''' equal and day 14 is before day 15, so the result is 49. A zero or negative gap is returned
    ''' without adjustment.
    ''' </summary>
    Private Function yeardiff(date1 As Date, date2 As Date) As Integer
        Dim diffvalue As Integer = DateAndTime.Year(date2) - DateAndTime.Year(date1)
        If diffvalue > 0 Then
            If DateAndTime.Month(date2) < DateAndTime.Month(date1) Then
                diffvalue -= 1
            ElseIf DateAndTime.Month(date1) = DateAndTime.Month(date2) And
                DateAndTime.DatePart(DateInterval.Day, date2) < DateAndTime.DatePart(DateInterval.Day, date1) Then
                diffvalue -= 1
            End If
        End If
        Return diffvalue
    End Function

    ''' <summary>
    ''' True also for bracketed phrases, B.C. dates and French or Hebrew calendar strings, since
    ''' ParseDate_IsDate marks those recognised even though it returns False for the last two.
    ''' </summary>
    Public Function IsValidGedcomDate(ThisGEDCOMDate As String) As Boolean
        Return ParseDate(ThisGEDCOMDate).IsGEDCOMDate
    End Function

    ''' <summary>
    ''' Each parser receives ASDate ByRef, and ParseDate_IsDate may strip calendar prefixes or "
    ''' B.C." from GEDCOMDate before failing, so later parsers see the trimmed text. Order matters
    ''' because "FROM " is tested as a period before the range forms.
    ''' </summary>
    Private Function ParseDate(ThisGEDCOMDate As String) As strucDate
        Dim ASDate As New strucDate
        ASDate.Clear()
        If ThisGEDCOMDate Is Nothing Then Return ASDate
        ASDate.GEDCOMDate = ThisGEDCOMDate.Trim
        If ASDate.GEDCOMDate = "" Then Return ASDate
        ASDate.Parts = ThisGEDCOMDate.Split
        If ParseDate_IsDate(ASDate) Then Return ASDate
        If ParseDate_IsDatePhrase(ASDate) Then Return ASDate
        If ParseDate_IsDatePeriod(ASDate) Then Return ASDate
        If ParseDate_IsDateRange(ASDate) Then Return ASDate
        If ParseDate_IsDateApproximated(ASDate) Then Return ASDate
        If ParseDate_IsDateInterpreted(ASDate) Then Return ASDate
        ' Unrecognised text keeps its default flags, so it has no real date, and it is shown in
        ' quotes.
        ASDate.DateDescription = "'" & ASDate.GEDCOMDate & "'"
        Return ASDate '**date not understood. It will be included as a phrase
    End Function

    ''' <summary>
    ''' Expects "INT &lt;date&gt; (&lt;phrase&gt;)". For "INT 1850 (about then)" the date is "1850"
    ''' and the description becomes "1850 ('about then')". Bounds are copied from the inner date.
    ''' </summary>
    Private Function ParseDate_IsDateInterpreted(ByRef ASDate As strucDate) As Boolean
        If Not ASDate.GEDCOMDate.StartsWith("INT ") Then Return False
        Dim bracketstart As Integer = ASDate.GEDCOMDate.IndexOf("(")
        If bracketstart = -1 Then Return False
        If Right(ASDate.GEDCOMDate, 1) <> ")" Then Return False
        ' An opening bracket right before the closing one means an empty phrase.
        If bracketstart = ASDate.GEDCOMDate.Length - 2 Then Return False
        Dim phrase As String = ASDate.GEDCOMDate.Substring(bracketstart + 1, ASDate.GEDCOMDate.Length - (bracketstart + 2))
        Dim MainDate As New strucDate
        MainDate.Clear()
        ' Takes the text between "INT " and the character before "(", so one space is expected
        ' before the bracket.
        MainDate.GEDCOMDate = ASDate.GEDCOMDate.Substring(4, bracketstart - 5)
        If Not ParseDate_IsDate(MainDate) Then Return False '**date must precede the bracket
        ASDate.DateDescription = MainDate.DateDescription & " ('" & phrase & "')"
        ASDate.DateDescriptionStart = ""
        ASDate.IsGEDCOMDate = True
        ASDate.IsRealDate = True
        ASDate.ExactDate = MainDate.ExactDate
        If ASDate.ExactDate Then
            ASDate.RealDate = MainDate.RealDate
        Else
            ASDate.MinDate = MainDate.MinDate
            ASDate.MaxDate = MainDate.MaxDate
        End If
        Return True
    End Function

    ''' <summary>
    ''' Maps ABT, EST and CAL to the suffixes app., est. and cal. "ABT 1850" yields "1850 app." with
    ''' bounds 1 Jan to 31 Dec 1850, copied from the inner date.
    ''' </summary>
    Private Function ParseDate_IsDateApproximated(ByRef ASDate As strucDate) As Boolean
        Dim phrase As String = ""
        If ASDate.GEDCOMDate.StartsWith("ABT ") Then
            phrase = "app."
        ElseIf ASDate.GEDCOMDate.StartsWith("EST ") Then
            phrase = "est."
        ElseIf ASDate.GEDCOMDate.StartsWith("CAL ") Then
            phrase = "cal."
        Else
            Return False
        End If
        If ASDate.GEDCOMDate.Length < 5 Then Return False
        Dim MainDate As New strucDate
        MainDate.Clear()
        MainDate.GEDCOMDate = ASDate.GEDCOMDate.Substring(4, ASDate.GEDCOMDate.Length - 4)
        If Not ParseDate_IsDate(MainDate) Then Return False '**date must precede the approximation designator
        ASDate.DateDescription = MainDate.DateDescription & " " & phrase
        ASDate.DateDescriptionStart = ""
        ASDate.IsGEDCOMDate = True
        ASDate.IsRealDate = True
        ASDate.ExactDate = MainDate.ExactDate
        If ASDate.ExactDate Then
            ASDate.RealDate = MainDate.RealDate
        Else
            ASDate.MinDate = MainDate.MinDate
            ASDate.MaxDate = MainDate.MaxDate
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads a single date, optionally with calendar prefix, " B.C." suffix or double year, working
    ''' right to left: year, then month, then day. Tokens come from splitting on spaces. The result
    ''' is True only for year, month-year or day-month-year with nothing before them.
    ''' </summary>
    Private Function ParseDate_IsDate(ByRef ReturnDate As strucDate) As Boolean
        If ReturnDate.GEDCOMDate.Length <= 0 Then Return False
        ' French and Hebrew dates get a marked description and count as recognised, but return
        ' False so no calendar bounds are produced.
        If ReturnDate.GEDCOMDate.StartsWith("@#DFRENCH R@") Then
            ReturnDate.DateDescription = "(F)" & Right(ReturnDate.GEDCOMDate, ReturnDate.GEDCOMDate.Length - 12) : ReturnDate.IsGEDCOMDate = True
            Return False '**French Republic dates are not supported
        End If
        If ReturnDate.GEDCOMDate.StartsWith("@#DHEBREW@") Then
            ReturnDate.DateDescription = "(H)" & Right(ReturnDate.GEDCOMDate, ReturnDate.GEDCOMDate.Length - 10) : ReturnDate.IsGEDCOMDate = True
            Return False '**Hebrew dates are not supported
        End If
        ' "@#DJULIAN@" is ten characters; dropping eleven also removes the following space. The
        ' "(J) " prefix is then extended by the description built below.
        If ReturnDate.GEDCOMDate.StartsWith("@#DJULIAN@") Then
            If ReturnDate.GEDCOMDate.Length <= 12 Then
                ReturnDate.DateDescription = "(J)" & Right(ReturnDate.GEDCOMDate, ReturnDate.GEDCOMDate.Length - 10)
                Return False
            End If
            ReturnDate.DateDescription = "(J) "
            ReturnDate.GEDCOMDate = Right(ReturnDate.GEDCOMDate, ReturnDate.GEDCOMDate.Length - 11).Trim
        ElseIf ReturnDate.GEDCOMDate.StartsWith("@#DGREGORIAN@") Then
            If ReturnDate.GEDCOMDate.Length <= 15 Then
                ReturnDate.DateDescription = Right(ReturnDate.GEDCOMDate, ReturnDate.GEDCOMDate.Length - 13).Trim
                Return False
            End If
            ReturnDate.GEDCOMDate = Right(ReturnDate.GEDCOMDate, ReturnDate.GEDCOMDate.Length - 14).Trim
        End If
        Dim BC As Boolean = False
        ' B.C. dates still get a description and count as recognised, but IsRealDate stays False
        ' because the calendar range starts at year 1.
        If ReturnDate.GEDCOMDate.EndsWith(" B.C.") Then
            BC = True
            If ReturnDate.GEDCOMDate.Length < 6 Then
                ReturnDate.DateDescription = ReturnDate.GEDCOMDate
                Return False
            End If
            ReturnDate.GEDCOMDate = Left(ReturnDate.GEDCOMDate, ReturnDate.GEDCOMDate.Length - 5)
        End If
        ReturnDate.GEDCOMDate = ReturnDate.GEDCOMDate.Trim
        Dim pts() As String = ReturnDate.GEDCOMDate.Split
        Dim loopbound = pts.GetUpperBound(0)
        Dim dyear As Integer
        ' A double year such as "1750/51" needs at least three digits before the slash, exactly
        ' two after, and the two after must follow the last two before. "1699/00" is allowed
        ' through the 99-to-00 case.
        If pts(loopbound).Contains("/") Then
            Dim dp As Integer = pts(loopbound).IndexOf("/")
            If dp = 0 Or dp = pts(loopbound).Length - 1 Then
                ReturnDate.DateDescription = ReturnDate.GEDCOMDate
                Return False
            End If
            If pts(loopbound).Substring(0, dp).Length <= 2 Or pts(loopbound).Substring(dp + 1, pts(loopbound).Length - (dp + 1)).Length <> 2 Then
                ReturnDate.DateDescription = ReturnDate.GEDCOMDate
                Return False
            End If
            If Not IsNumeric(pts(loopbound).Substring(0, dp)) Or Not IsNumeric(pts(loopbound).Substring(dp + 1, 2)) Then
                ReturnDate.DateDescription = ReturnDate.GEDCOMDate
                Return False
            End If
            If (Val(pts(loopbound).Substring(dp - 2, 2)) + 1 <> Val(pts(loopbound).Substring(dp + 1, 2))) And
                Not (CLng(CLng(pts(loopbound).Substring(dp - 2, 2)) = 99) And (CDbl(pts(loopbound).Substring(dp + 1, 2)) = 0)) Then
                ReturnDate.DateDescription = ReturnDate.GEDCOMDate
                Return False
            End If
            ' The later year is used for bounds: "1750/51" gives 1751. The description keeps the
            ' text as written.
            dyear = CInt(Val(pts(loopbound).Substring(0, dp)) + 1)
            ReturnDate.JulianDoubleDate = True
        Else '**year is not a double date
            If Not IsNumeric(pts(loopbound)) Then
                ReturnDate.DateDescription = ReturnDate.GEDCOMDate
                Return False
            End If
            dyear = CInt(Val(pts(loopbound)))
        End If
        If loopbound = 0 Then
            ' A bare year must lie between 1 and 2500.
            If dyear > 2500 Or dyear < 1 Then
                ReturnDate.DateDescription = ReturnDate.GEDCOMDate
                Return False
            End If
            ' Single years are padded to four digits, so "850" is shown as "0850". Double years
            ' are shown unchanged.
            ReturnDate.DateDescription &= IIf(ReturnDate.JulianDoubleDate, pts(0), Right("0000" & pts(0), 4))
            ReturnDate.IsGEDCOMDate = True
            If BC Then
                ReturnDate.DateDescription &= " B.C."
            Else
                ReturnDate.ExactDate = False
                ReturnDate.IsRealDate = True
                ' A year alone spans 1 January to 31 December of that year.
                ReturnDate.MinDate = ASDateSerial(dyear, 1, 1)
                ReturnDate.MaxDate = ASDateSerial(dyear, 12, 31)
            End If
            Return True
        End If

        loopbound -= 1
        ' Month names must be upper-case three-letter GEDCOM abbreviations; anything else gives 0
        ' and a rejection.
        Dim monthnum As Integer = GEDCOMMonthNumber(pts(loopbound))
        If monthnum = 0 Then
            ReturnDate.DateDescription = ReturnDate.GEDCOMDate
            Return False
        End If
        If loopbound = 0 Then
            ReturnDate.DateDescription &= StrConv(pts(0), VbStrConv.ProperCase) & " " & IIf(ReturnDate.JulianDoubleDate, pts(1), Right("0000" & pts(1), 4))
            ReturnDate.IsGEDCOMDate = True
            If BC Then
                ReturnDate.DateDescription &= " B.C."
            Else
                ReturnDate.ExactDate = False
                ReturnDate.IsRealDate = True
                ReturnDate.MinDate = ASDateSerial(dyear, monthnum, 1)
                ' LastDay supplies the month length, so "FEB 1900" spans 1 to 28 February.
                ReturnDate.MaxDate = ASDateSerial(dyear, monthnum, LastDay(monthnum, dyear))
            End If
            Return True '**month and year only
        End If
        loopbound -= 1
        ' The day token must be numeric and at most two characters.
        If Not IsNumeric(pts(loopbound)) OrElse pts(loopbound).Length > 2 Then
            ReturnDate.DateDescription = ReturnDate.GEDCOMDate
            Return False
        End If
        Dim daynum As Integer = CInt(Val(pts(loopbound)))
        If Not IsDateDayMonthYear(daynum, monthnum, dyear) Then
            ' For years up to 1752, 29 February is accepted even when the Gregorian calendar has
            ' no such day; RealDate becomes the 28th while the description still reads 29.
            If dyear <= 1752 And monthnum = 2 And daynum = 29 Then
                ReturnDate.RealDate = ASDateSerial(dyear, monthnum, 28)
            Else
                ReturnDate.DateDescription = ReturnDate.GEDCOMDate
                Return False
            End If
        Else
            ReturnDate.RealDate = ASDateSerial(dyear, monthnum, daynum)
        End If
        ReturnDate.DateDescription &= pts(0) & " " & StrConv(pts(1), VbStrConv.ProperCase) & " " & IIf(ReturnDate.JulianDoubleDate, pts(2), Right("0000" & pts(2), 4))
        ReturnDate.IsGEDCOMDate = True
        If BC Then
            ReturnDate.DateDescription &= " B.C."
        Else
            ReturnDate.ExactDate = True
            ReturnDate.IsRealDate = True
        End If
        ' With more than three tokens, the fields above are already filled but the result is
        ' False, and ParseDate then tries the other forms.
        If loopbound >= 1 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Runs the period parser with the BEF/AFT/BET/AND keywords instead of TO/FROM.
    ''' </summary>
    Private Function ParseDate_IsDateRange(ByRef ASDate As strucDate) As Boolean
        Return ParseDate_IsDatePeriod(ASDate, False)
    End Function

    ''' <summary>
    ''' Handles two-date and open-ended forms. MinDate comes from the first date's start and MaxDate
    ''' from the second date's end. In period mode "FROM " is both the opening keyword and the
    ''' open-ended one: "FROM x TO y" is read as a pair, and "FROM x" falls through to the
    ''' open-ended branch.
    ''' </summary>
    Private Function ParseDate_IsDatePeriod(ByRef ASDate As strucDate, Optional DatePeriod As Boolean = True) As Boolean
        Dim beforephrase As String = "BEF "
        Dim afterphrase As String = "AFT "
        Dim betweenphrase As String = "BET "
        Dim andphrase As String = " AND "
        Dim beforedescription As String = "before "
        Dim afterdescription As String = "after "
        Dim betweendescription As String = "between "
        Dim anddescription As String = " and "
        If DatePeriod Then
            beforephrase = "TO "
            afterphrase = "FROM "
            betweenphrase = "FROM "
            andphrase = " TO "
            beforedescription = "to "
            afterdescription = "from "
            betweendescription = "from "
            anddescription = " to "
        End If
        If ASDate.GEDCOMDate.StartsWith(betweenphrase) Then
            Dim AndPoint = ASDate.GEDCOMDate.IndexOf(andphrase)
            ' The index must be past the opening keyword, and the lengths checked below ensure
            ' both sides have text.
            If AndPoint > 1 Then
                Dim datestr1 As Integer = AndPoint - betweenphrase.Length
                Dim datestr2 As Integer = AndPoint + andphrase.Length
                Dim datestr3 As Integer = ASDate.GEDCOMDate.Length - datestr2
                If datestr1 < 1 Or datestr3 < 1 Then Return False
                Dim ASDate1 As New strucDate
                ASDate1.Clear()
                ASDate1.GEDCOMDate = ASDate.GEDCOMDate.Substring(betweenphrase.Length, datestr1)
                If Not ParseDate_IsDate(ASDate1) Then Return False
                Dim ASDate2 As New strucDate
                ASDate2.Clear()
                ASDate2.GEDCOMDate = ASDate.GEDCOMDate.Substring(datestr2, datestr3)
                If Not ParseDate_IsDate(ASDate2) Then Return False
                ASDate.DateDescription = betweendescription & ASDate1.DateDescription & anddescription & ASDate2.DateDescription
                ASDate.DateDescriptionStart = ""
                ASDate.IsGEDCOMDate = True
                ASDate.IsRealDate = True
                If ASDate1.ExactDate Then
                    ASDate.MinDate = ASDate1.RealDate
                Else
                    ASDate.MinDate = ASDate1.MinDate
                End If
                If ASDate2.ExactDate Then
                    ASDate.MaxDate = ASDate2.RealDate
                Else
                    ASDate.MaxDate = ASDate2.MaxDate
                End If
                ' A BET range whose two inexact dates share a year and run Jan–Mar, Apr–Jun,
                ' Jul–Sep or Oct–Dec is described as a quarter, e.g. "Q1 1850".
                If Not DatePeriod Then
                    If Not ASDate1.ExactDate And Not ASDate2.ExactDate Then
                        If ASDate1.MinDate.Year = ASDate2.MinDate.Year Then
                            Dim ym As String = ASDate1.MinDate.Year.ToString
                            If ASDate1.JulianDoubleDate And ASDate2.JulianDoubleDate Then
                                ' For double years the quarter label is rebuilt from the later
                                ' year: 1751 becomes "17" + "50" + "/" + "51", giving "1750/51".
                                ym = ym.Substring(0, ym.Length - 2) & Right((ASDate1.MinDate.Year - 1).ToString, 2) & "/" & Right(ASDate1.MinDate.Year.ToString, 2)
                            End If

                            If ASDate1.MinDate.Month = 1 And ASDate2.MinDate.Month = 3 Then
                                ASDate.DateDescription = "Q1 " & ym
                            ElseIf ASDate1.MinDate.Month = 4 And ASDate2.MinDate.Month = 6 Then
                                ASDate.DateDescription = "Q2 " & ym
                            ElseIf ASDate1.MinDate.Month = 7 And ASDate2.MinDate.Month = 9 Then
                                ASDate.DateDescription = "Q3 " & ym
                            ElseIf ASDate1.MinDate.Month = 10 And ASDate2.MinDate.Month = 12 Then
                                ASDate.DateDescription = "Q4 " & ym
                            End If
                        End If
                    End If
                End If
                Return True
            ElseIf betweenphrase = "BET " Then
                Return False
            End If
        End If
        If ASDate.GEDCOMDate.StartsWith(afterphrase) Then
            If ASDate.GEDCOMDate.Length < afterphrase.Length + 1 Then Return False
            Dim ASDate1 As New strucDate
            ASDate1.Clear()
            ASDate1.GEDCOMDate = ASDate.GEDCOMDate.Substring(afterphrase.Length, ASDate.GEDCOMDate.Length - afterphrase.Length)
            If Not ParseDate_IsDate(ASDate1) Then Return False
            ASDate.DateDescription = afterdescription & ASDate1.DateDescription
            ASDate.DateDescriptionStart = ""
            ASDate.IsGEDCOMDate = True
            ASDate.IsRealDate = True
            ' An open "after" date has no upper bound, so MaxDate is set to the last representable
            ' day.
            ASDate.MaxDate = ASDateSerial(9999, 12, 31)
            If ASDate1.ExactDate Then
                ASDate.MinDate = ASDate1.RealDate
            Else
                ASDate.MinDate = ASDate1.MinDate
            End If
            Return True
        ElseIf ASDate.GEDCOMDate.StartsWith(beforephrase) Then
            If ASDate.GEDCOMDate.Length < 5 Then Return False
            Dim ASDate1 As New strucDate
            ASDate1.Clear()
            ASDate1.GEDCOMDate = ASDate.GEDCOMDate.Substring(beforephrase.Length, ASDate.GEDCOMDate.Length - beforephrase.Length)
            If Not ParseDate_IsDate(ASDate1) Then Return False
            ASDate.DateDescription = beforedescription & ASDate1.DateDescription
            ASDate.DateDescriptionStart = ""
            ASDate.IsGEDCOMDate = True
            ASDate.IsRealDate = True
            ' An open "before" date starts at the earliest representable day.
            ' ReturnGEDCOMAgeAtDate and ReturnBirthDate detect these year-1 and year-9999 bounds.
            ASDate.MinDate = DateAndTime.DateValue("1/1/0001")
            If ASDate1.ExactDate Then
                ASDate.MaxDate = ASDate1.RealDate
            Else
                ASDate.MaxDate = ASDate1.MaxDate
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Any text fully enclosed in brackets is a recognised date phrase with no calendar bounds; the
    ''' brackets are replaced by quotes.
    ''' </summary>
    Private Function ParseDate_IsDatePhrase(ByRef ASDate As strucDate) As Boolean
        If Not ASDate.GEDCOMDate.StartsWith("(") Then Return False
        If Not ASDate.GEDCOMDate.EndsWith(")") Then Return False
        ASDate.IsGEDCOMDate = True
        ASDate.DateDescription = "'" & ASDate.GEDCOMDate.Substring(1, ASDate.GEDCOMDate.Length - 2) & "'"
        ASDate.DateDescriptionStart = "in a period described as "
        Return True
    End Function

    ''' <summary>
    ''' Exact, case-sensitive match. Unknown names give 0, which ParseDate_IsDate treats as
    ''' rejection.
    ''' </summary>
    Private Function GEDCOMMonthNumber(MonthName As String) As Integer
        Select Case MonthName
            Case "JAN" : Return 1
            Case "FEB" : Return 2
            Case "MAR" : Return 3
            Case "APR" : Return 4
            Case "MAY" : Return 5
            Case "JUN" : Return 6
            Case "JUL" : Return 7
            Case "AUG" : Return 8
            Case "SEP" : Return 9
            Case "OCT" : Return 10
            Case "NOV" : Return 11
            Case "DEC" : Return 12
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Counts down from 31 until the date string is valid; February 1900 stops at 28. It never goes
    ''' below 1.
    ''' </summary>
    Private Function LastDay(Monthnum As Integer, Yearnum As Integer) As Integer
        Dim dayTest As Integer = 31
        Do While Not IsDate(Format(Yearnum, "0000") & "-" & Format(Monthnum, "00") & "-" & Format(dayTest, "00")) And dayTest > 1
            dayTest -= 1
        Loop
        Return dayTest
    End Function

    ''' <summary>
    ''' Validity is delegated to IsDate on the same "yyyy-MM-dd" text ASDateSerial builds, so a True
    ''' here means ASDateSerial will succeed.
    ''' </summary>
    Private Function IsDateDayMonthYear(daynum As Integer, monthnum As Integer, yearnum As Integer) As Boolean
        '**function returns true if day, month and year combine to form a valid date
        If IsDate(Format(yearnum, "0000") & "-" & Format(monthnum, "00") & "-" & Format(daynum, "00")) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Returns an age such as "49y" or "2y 2m", or "" when the birth text has no real date or the
    ''' reference text is not a full day-month-year.
    ''' </summary>
    Public Function ReturnGEDCOMAgeAtDate(BirthStr As String, nowstr As String, Optional NextBirthday As Boolean = False, Optional IncludeMonths As Boolean = False) As String
        Dim ASBirth As strucDate = ParseDate(BirthStr)
        Dim ASNow As strucDate = ParseDate(nowstr)
        Dim TempReturn As String = ""
        If Not ASBirth.IsRealDate Then Return TempReturn
        If Not (ASNow.IsRealDate And ASNow.ExactDate) Then Return TempReturn
        If ASBirth.ExactDate Then
            ASBirth.MinDate = ASBirth.RealDate
            ASBirth.MaxDate = ASBirth.RealDate
        Else
            ' Open-ended births are pinned to their one known bound: BEF uses its upper date, AFT
            ' its lower.
            If ASBirth.MinDate.Year = 1 Then
                ASBirth.MinDate = ASBirth.MaxDate
            ElseIf ASBirth.MaxDate.Year = 9999 Then
                ASBirth.MaxDate = ASBirth.MinDate
            End If
        End If
        ' Used when the birth span lies inside one calendar month. DateDiff counts month
        ' boundaries from the span's start, so birth "MAR 1850" with reference "10 MAY 1852" gives
        ' 26 months, shown as "2y 2m".
        If IncludeMonths AndAlso DateAndTime.Year(ASBirth.MinDate) = DateAndTime.Year(ASBirth.MaxDate) AndAlso DateAndTime.Month(ASBirth.MinDate) = DateAndTime.Month(ASBirth.MaxDate) Then
            'special process for short period in months
            Dim diffvalue As Integer = DateDiff(DateInterval.Month, ASBirth.MinDate, ASNow.RealDate)
            If diffvalue \ 12 > 0 Then TempReturn = (diffvalue \ 12).ToString & "y"
            TempReturn &= " " & (diffvalue Mod 12).ToString & "m"
            TempReturn = TempReturn.Trim
        Else
            'standard conversion to years we assume years only are being compared
            Dim minyearsdiff As Integer = yeardiff(ASBirth.MinDate, ASNow.RealDate)
            Dim maxyearsdiff As Integer = yeardiff(ASBirth.MaxDate, ASNow.RealDate)
            ' Averages the ages from both ends of the span and truncates. Birth "1850" with
            ' reference "10 JUN 1900" gives 50 and 49, so the result is 49.
            Dim yearsdiff As Integer = Int((minyearsdiff + maxyearsdiff) / 2)
            If NextBirthday Then yearsdiff += 1
            TempReturn = yearsdiff.ToString & "y"
        End If
        Return TempReturn
    End Function

    ''' <summary>
    ''' Parses ages such as "2y 3m 4d" into numbers; a leading "&lt;" or "&gt;" is dropped. Units
    ''' must appear in y, m, d order, each with one to three digits, and a single space must follow
    ''' each unit before more text. Outputs for absent units are left untouched.
    ''' </summary>
    Public Sub ReturnAgeParts(agestr As String, ByRef y As Integer, ByRef m As Integer, ByRef d As Integer, ByRef valid As Boolean, Optional RequireQualifier As Boolean = False)
        agestr = agestr.Trim.ToLower
        If agestr.StartsWith(">") Or agestr.StartsWith("<") Then
            agestr = agestr.Substring(1)
        End If
        ' A bare number counts as years unless RequireQualifier is set, so "30" is read as "30y".
        If IsNumeric(agestr) And Not RequireQualifier Then agestr &= "y"
        Dim yflag As Boolean = False
        Dim mflag As Boolean = False
        Dim dflag As Boolean = False
        Dim workingstr As String = ""
        Dim afterspacestart As Boolean = False
        Dim digitfound As Boolean = False
        Dim digitsinstring As Boolean = False
        valid = True
        For a As Long = 0 To agestr.Length - 1
            ' After a unit only a space may follow, so "2y3m" is invalid.
            If afterspacestart And agestr(a) <> " " Then
                valid = False
                Exit Sub
            End If
            If agestr(a) Like "[0-9]" Then
                workingstr &= agestr(a)
                digitfound = True
                digitsinstring = True
            ElseIf agestr(a) = "y" Then
                ' Years must come first; "3m 2y" fails here.
                If yflag Or dflag Or mflag Then
                    valid = False
                    Exit Sub
                End If
                ' The number before a unit must be one to three digits long.
                If Len(workingstr) > 0 And Len(workingstr) <= 3 Then
                    y = CInt(Val(workingstr))
                    yflag = True
                    digitfound = False
                    workingstr = ""
                    afterspacestart = True
                Else
                    valid = False
                    Exit Sub
                End If
            ElseIf agestr(a) = "m" Then
                If mflag Or dflag Then
                    valid = False
                    Exit Sub
                End If
                If Len(workingstr) > 0 And Len(workingstr) <= 3 Then
                    m = CInt(Val(workingstr))
                    mflag = True
                    digitfound = False
                    workingstr = ""
                    afterspacestart = True
                Else
                    valid = False
                    Exit Sub
                End If
            ElseIf agestr(a) = "d" Then
                If dflag Then
                    valid = False
                    Exit Sub
                End If
                If Len(workingstr) > 0 And Len(workingstr) <= 3 Then
                    d = CInt(Val(workingstr))
                    dflag = True
                    digitfound = False
                    workingstr = ""
                    afterspacestart = True
                Else
                    valid = False
                    Exit Sub
                End If
            ElseIf agestr(a) = " " Then
                If Not afterspacestart Then
                    valid = False
                    Exit Sub
                Else
                    afterspacestart = False
                End If
            End If
        Next
        ' Trailing digits with no unit, or no digits at all, make the age invalid.
        If digitfound Then valid = False
        If Not digitsinstring Then valid = False
    End Sub

    ''' <summary>
    ''' Empty text is invalid; otherwise the result is the validity flag from ReturnAgeParts, with
    ''' the parsed parts thrown away.
    ''' </summary>
    Public Function ValidateAge(age As String, Optional RequireQualifier As Boolean = False) As Boolean
        If age = "" Then Return False
        Dim y1 As Integer, m1 As Integer, d1 As Integer, valid As Boolean = False
        ReturnAgeParts(age, y1, m1, d1, valid, RequireQualifier)
        Return valid
    End Function

    ''' <summary>
    ''' Expands an age for display: "&lt;2y 3m" becomes "under 2 yrs 3 mths". The unit letters are
    ''' replaced before "&lt;" and "&gt;" because "under" contains a "d" that would otherwise be
    ''' expanded. Only lower-case unit letters are replaced.
    ''' </summary>
    Public Function ReturnFriendlyAge(agestr As String) As String
        Select Case agestr
            Case "CHILD" : Return "child"
            Case "INFANT" : Return "infant"
            Case "STILLBORN" : Return "stillborn"
        End Select
        agestr = Replace(agestr, "y", " yrs")
        agestr = Replace(agestr, "m", " mths")
        agestr = Replace(agestr, "d", " days")
        agestr = Replace(agestr, "<", "under ")
        agestr = Replace(agestr, ">", "over ")
        Return agestr
    End Function

    ''' <summary>
    ''' Estimates a birth date in GEDCOM text by going back from BaseDate by the given age. Returns
    ''' "" when the base date or age is unusable.
    ''' </summary>
    Public Function ReturnBirthDate(BaseDate As String, Age As String, roundedage As Boolean, Optional NextBirthday As Boolean = False) As String
        If Not TryNormaliseToStandardGEDCOMDate(BaseDate, False) Or Age = "" Then Return ""
        Dim ASWorkingDate As Date
        Dim ASEndDate As Date = Nothing
        ReturnEarliestLatestDate(NormaliseToStandardGEDCOMDate(BaseDate.Trim), ASEndDate, ASWorkingDate)
        ' Picks one working date from the base span. An AFT span uses its start, a BEF span uses
        ' its end, and an exact date uses itself. Anything else uses the midpoint: "1850" runs 1
        ' Jan to 31 Dec, 364 days, so the midpoint is 182 days in, 2 Jul 1850.
        If ASEndDate <> Nothing And ASWorkingDate <> Nothing Then
            If ASWorkingDate.Year > 9000 Then
                ASWorkingDate = ASEndDate
            ElseIf ASEndDate.Year < 2 Then
                ASWorkingDate = ASWorkingDate
            ElseIf ASWorkingDate = ASEndDate Then
                ASWorkingDate = ASEndDate
            Else
                ASWorkingDate = DateAdd(DateInterval.Day, DateDiff(DateInterval.Day, ASEndDate, ASWorkingDate) / 2, ASEndDate)
            End If
        Else
            Return ""
        End If
        Dim translated As String = ""
        Dim yrs As Integer, mths As Integer, days As Integer
        Dim validage As Boolean = False
        ReturnAgeParts(Age, yrs, mths, days, validage)
        If Not validage Then Return ""
        ' An explicit zero months ("0M" in the original text) still marks the result as
        ' month-precise.
        If mths > 0 Or (mths = 0 And Age.Contains("0M")) Then ASWorkingDate = DateAdd(DateInterval.Month, mths * -1, ASWorkingDate)
        If days > 0 Then ASWorkingDate = DateAdd(DateInterval.Day, days * -1, ASWorkingDate)
        If yrs > 0 Then
            ' An age at next birthday is one more than completed years.
            If NextBirthday Then yrs -= 1
            If days = 0 And mths = 0 And Not Age.Contains("0M") Then
                ' With the 1841Rounding option, a rounded age of 15 or more that is a multiple of
                ' 5 becomes a five-year span. Age 30 at 6 Jun 1841 gives "BET 1806 AND 1811".
                If roundedage And Opt.GetBooleanValue("1841Rounding", "01") Then
                    If yrs >= 15 And yrs Mod 5 = 0 Then
                        translated = "BET " & FormatGEDCOMDate(DateAdd(DateInterval.Year, (yrs + 5) * -1, ASWorkingDate), "yyyy") & " AND " &
                            FormatGEDCOMDate(DateAdd(DateInterval.Year, yrs * -1, ASWorkingDate), "yyyy")
                    End If
                End If
                ' With SmartDateEstimate, a working date in January to June takes off one more
                ' year. Age 30 at 6 Jun 1841 then gives 1810 instead of 1811.
                If translated = "" AndAlso Opt.GetBooleanValue("SmartDateEstimate", "00") Then
                    If Month(ASWorkingDate) <= 6 Then
                        yrs += 1 'preserve round nball year date assumption
                    End If
                End If
            End If
            ASWorkingDate = DateAdd(DateInterval.Year, yrs * -1, ASWorkingDate)
        End If
        ' Output precision follows the age: days give a full date, months give month and year,
        ' years alone give just the year.
        If translated = "" Then
            If days > 0 Then
                translated = FormatGEDCOMDate(ASWorkingDate, "d MMM yyyy")
            ElseIf mths > 0 Or Age.Contains("0M") Then
                translated = FormatGEDCOMDate(ASWorkingDate, "MMM yyyy")
            Else
                translated = FormatGEDCOMDate(ASWorkingDate, "yyyy")
            End If
        End If
        Return translated
    End Function

    ''' <summary>
    ''' Estimates a death date from a burial date by going back DeathDateDays days from a working
    ''' date chosen as in ReturnBirthDate. The result is formatted as month-year or full date, then
    ''' prefixed with BEF or, for full exact output, EST.
    ''' </summary>
    Public Function ReturnEstimatedDeathDate(BurialDateGEDCOM As String, DeathDateDays As Integer, DeathDateMonthOnly As Boolean, DeathDatesBefore As Boolean, EstimateIfExact As Boolean) As String
        Dim TransDate As String
        If Not TryNormaliseToStandardGEDCOMDate(BurialDateGEDCOM, False) Then Return ""
        Dim ASWorkingDate As Date, ASEndDate As Date = Nothing
        ReturnEarliestLatestDate(NormaliseToStandardGEDCOMDate(BurialDateGEDCOM.Trim), ASEndDate, ASWorkingDate)
        If ASEndDate <> Nothing And ASWorkingDate <> Nothing Then
            If ASWorkingDate.Year > 9000 Then
                ASWorkingDate = ASEndDate
            ElseIf ASEndDate.Year < 2 Then
                ASWorkingDate = ASWorkingDate
            ElseIf ASEndDate = ASWorkingDate Then
                ASWorkingDate = ASEndDate 'these are unlikely dates to be used
            Else
                ASWorkingDate = DateAdd(DateInterval.Day, DateDiff(DateInterval.Day, ASEndDate, ASWorkingDate) / 2, ASEndDate)
            End If
        Else
            Return ""
        End If
        ' Burial "12 MAR 1850" with 3 days gives "9 MAR 1850", or "BEF 9 MAR 1850" when
        ' DeathDatesBefore is set.
        If DeathDateDays <> 0 Then ASWorkingDate = DateAdd(DateInterval.Day, DeathDateDays * -1, ASWorkingDate)
        If DeathDateMonthOnly Then
            TransDate = FormatGEDCOMDate(ASWorkingDate, "MMM yyyy")
        Else
            TransDate = FormatGEDCOMDate(ASWorkingDate, "d MMM yyyy")
        End If
        ' BEF takes priority. EST is added only when EstimateIfExact is set and the output is a
        ' full date.
        If DeathDatesBefore Then
            TransDate = "BEF " & TransDate
        ElseIf EstimateIfExact And Not DeathDateMonthOnly Then
            TransDate = "EST " & TransDate 'assumes BEF does not need a 'model' date
        End If
        Return TransDate
    End Function

End Module
