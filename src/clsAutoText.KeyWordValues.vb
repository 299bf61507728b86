' Turns one autotext keyword, plus up to two qualifier parts, into the text that replaces it.
' Bracketed forms (ASSOCLIST[..], STEMPLATE[..], PERSON[..], CELL[..]) are matched first, and then
' a Select Case handles the plain keywords. Values come from the frmMain entry controls, from the
' frmSourceConvert calling form when SourceConvert is set, or from SourceEditInformation when the
' entry type is "10". Example mode replaces most of them with fixed sample text. Person keywords
' only choose a name control, which a shared step after the Select reads; a final step RTF-escapes
' the result unless a branch says it already holds RTF.
Option Explicit On 

Imports System.Windows.Forms

Partial Public Class clsAutoText

	''' <summary>
	''' Looks up the KeyWordValue and returns the correct value.
	''' </summary>
	''' <param name="AutoTextExecuteValues">The class of Autotext execute values</param>
	''' <param name="KeyWordValue">The key word</param>
	''' <param name="Keyword2Value">The second part of the key word</param>
	''' <param name="Keyword3Value">The third part of the key word, only used in Place cells</param>
	''' <returns>The autotext value</returns>
	Private Function ResolveKeyWordValue(ByRef AutoTextExecuteValues As clsAutoTextExecuteValues, ByVal KeyWordValue As String, ByVal Keyword2Value As String, ByVal Keyword3Value As String) As String

		' Stays empty for any keyword that matches no branch, so unknown keywords resolve to an
		' empty string rather than an error.
		Dim ReturnText As String = ""
        ' CheckForID and PersonID are set together by the person keywords; the block after the
        ' Select reads PersonID only when CheckForID is True.
        Dim CheckForID As Boolean = False
        ' Starts as Nothing and is set only by the branches that also set CheckForID, so the later
        ' PersonID.Enabled check never runs while it is still Nothing.
        Dim PersonID As ASIndividualNameID = Nothing
        'Used to keep track of the need for a RTF opening bracket
        Dim bROpenBrack As Boolean = True

        ' The third part is folded into the second with a dot, so "COMMA" and "AND" become
        ' "COMMA.AND", which the ASSOCLIST branches test. AutoTextCell still receives
        ' Keyword3Value on its own.
        If Keyword3Value <> "" Then
            Keyword2Value &= "." & Keyword3Value
        End If

        ' "ASSOCLIST[" is 10 characters, so Substring(10, Length - 11) drops it and the closing
        ' bracket: "ASSOCLIST[ABC]" (length 14) gives Substring(10, 3) = "ABC".
        If KeyWordValue.StartsWith("ASSOCLIST[") And KeyWordValue.EndsWith("]") Then
            Dim strAssocListTag As String = KeyWordValue.Substring(10, KeyWordValue.Length - 11)
            ' The qualifier selects the first argument to AutoText: 1 for COMMACR, 2 for
            ' COMMA.AND, and 0 for anything else, including an empty qualifier.
            If Keyword2Value = "COMMACR" Then
                ReturnText = frmMain.ConLinkedIndividuals.AutoText(1, strAssocListTag, AutoTextExecuteValues.RTF)
            ElseIf Keyword2Value = "COMMA.AND" Then
                ReturnText = frmMain.ConLinkedIndividuals.AutoText(2, strAssocListTag, AutoTextExecuteValues.RTF)
            Else
                ReturnText = frmMain.ConLinkedIndividuals.AutoText(0, strAssocListTag, AutoTextExecuteValues.RTF)
            End If
            ' In RTF mode the list text is returned as produced, without the final escaping.
            If AutoTextExecuteValues.RTF Then
                bROpenBrack = False
            End If
        ElseIf KeyWordValue.StartsWith("STEMPLATE[") And KeyWordValue.EndsWith("]") Then
            ' A template value is produced only when all four conditions hold: a template to add
            ' exists, the entry is not a source amendment ("10"), the TemplatedSources option is
            ' on, and GL.VersionFHMajor is at least 7. Otherwise the keyword gives an empty
            ' string. Because the conditions use And, every operand is evaluated.
            If SourceTemplateToAdd IsNot Nothing And _
                AutoTextExecuteValues.CurrentEntryType <> "10" And _
                Opt.GetBooleanValue("TemplatedSources", "00") = True And GL.VersionFHMajor >= 7 Then
                ' "STEMPLATE[" is also 10 characters long, so the same Substring arithmetic as
                ' ASSOCLIST extracts the tag between the brackets.
                Dim strSourceTemplateTag As String = KeyWordValue.Substring(10, KeyWordValue.Length - 11)
                ReturnText = SourceTemplateToAdd.AutoSourceSTemplate(strSourceTemplateTag, Keyword2Value, AutoTextExecuteValues.RTF, bROpenBrack)
            End If

        ElseIf KeyWordValue.StartsWith("PERSON[") And KeyWordValue.EndsWith("]") Then
            'Get a key person value from the ProbateKeyPeople Class
            If AutoTextExecuteValues.Example Then
                'This is an example
                ReturnText = ExamplePerson(Keyword2Value, EnumIndividualType.IndMain1)

            ElseIf AutoTextExecuteValues.CurrentEntryType = "08" Or AutoTextExecuteValues.CurrentEntryType = "07" Then
                ' "PERSON[" is 7 characters, so "PERSON[3]" (length 9) gives Substring(7, 1) =
                ' "3".
                Dim KeyPersonNo As String = KeyWordValue.Substring(7, KeyWordValue.Length - 8)
                ' The number must be one or two characters long and all digits, so CInt only ever
                ' receives a value from 0 to 99. Anything else leaves the result empty.
                If KeyPersonNo.Length > 0 And KeyPersonNo.Length < 3 Then
                    If IsDigits(KeyPersonNo) = True Then
                        'Have a key person indicator, good start!
                        If Keyword2Value = "" Then Keyword2Value = "FULL"
                        ' An empty qualifier defaults to FULL, just as it does for KEYPERSON and
                        ' for the shared PersonID step.
                        ReturnText = frmMain.conProbateMI.AutoTextKeyWord(CInt(KeyPersonNo), Keyword2Value, AutoTextExecuteValues.SourceTemplateField)
                    End If
                End If
            End If

        ElseIf KeyWordValue.StartsWith("CELL[") And KeyWordValue.EndsWith("]") Then
            ' <CELL[123%12]> - Censuses Only
            If AutoTextExecuteValues.CurrentEntryType = "01" Then
                ' "CELL[" is 5 characters, so "CELL[123%12]" gives "123%12".
                Dim CellNo As String = KeyWordValue.Substring(5, KeyWordValue.Length - 6)
                ' Three characters is the shortest possible "digit%digit" form, and anything
                ' shorter is ignored.
                If CellNo.Length >= 3 Then
                    ' Splitting on % must give exactly two parts, both all digits. For example,
                    ' "123%12" becomes 123 and 12, while "1%2%3" or "a%2" leave the result empty.
                    Dim CellRef() As String = CellNo.Split("%"c)
                    If CellRef.GetUpperBound(0) = 1 Then
                        If IsDigits(CellRef(0)) And IsDigits(CellRef(1)) Then
                            ReturnText = AutoTextCell(AutoTextExecuteValues, CInt(CellRef(0)), CInt(CellRef(1)), Keyword2Value, Keyword3Value, AutoTextExecuteValues.SourceTemplateField)
                        End If
                    End If
                    ' This is cleared whenever the reference is long enough, even if parsing then
                    ' fails. A failed parse returns an empty, unescaped string.
                    bROpenBrack = False
                End If
            End If
        Else

            'NB ORDER THESE BY MOST LIKELY CHOICE
            Select Case KeyWordValue

                ' The census dropdown is used only when it holds a single year. Otherwise the year
                ' is taken from a date, which may be a range.
                Case "YEAR"
                    'This has a special meaning on the censuses and the census editing screens
                    '(001 - 004) 004 covers source amendments
                    Dim MutlipleYears As Boolean = False
                    ' The multiple-years test applies only to censuses ("01") outside the source
                    ' convert window.
                    If AutoTextExecuteValues.CurrentEntryType = "01" And AutoTextExecuteValues.SourceConvert = False Then
                        If frmMain.DDLCensusYear.SelectedItem IsNot Nothing Then
                            ' A selected item counts as a single year only when it is exactly four
                            ' numeric characters. Any other text, such as a span of years, sets
                            ' MutlipleYears.
                            If Not (frmMain.DDLCensusYear.SelectedItem.ToString.Length = 4 And IsNumeric(frmMain.DDLCensusYear.SelectedItem.ToString) = True) Then
                                'The dropdown contains more than 1 year
                                MutlipleYears = True
                            End If
                        End If
                    End If
                    ' For a census, reaching the date-range path below requires that the dropdown
                    ' held several years.
                    If AutoTextExecuteValues.CurrentEntryType = "01" And MutlipleYears = False And AutoTextExecuteValues.SourceConvert = False Then
                        'Censuses - recorded year value
                        ReturnText = frmMain.DDLCensusYear.SelectedItem
                    ElseIf AutoTextExecuteValues.SourceConvert = False And AutoTextExecuteValues.CurrentEntryType = "10" AndAlso SourceEditInformation.SourceType = "01" Then
                        'Source Amendments - yearonly field
                        If Not SourceEditInformation.CensusInfo Is Nothing Then
                            ' For an amended census the year comes from the stored census info,
                            ' and it stays empty when that info is missing.
                            ReturnText = SourceEditInformation.CensusInfo.Year
                        End If
                    Else
                        'Using Event Date Field
                        'this needs to handle the year range, so we can have multiple returns
                        Dim EarliestDate As Date
                        ' If the date cannot be normalised, DateOK is set False and the year is
                        ' left empty.
                        Dim LatestDate As Date
                        Dim DateOK As Boolean = True
                        ' The source convert window and source amendments normalise their text to
                        ' a GEDCOM date first. The main form passes its value straight through.
                        If AutoTextExecuteValues.SourceConvert Then
                            'Source Convert window
                            If TryNormaliseToStandardGEDCOMDate(CType(CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).txtDate, TextBox).Text, False) = True Then
                                ReturnEarliestLatestDate(NormaliseToStandardGEDCOMDate(CType(CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).txtDate, TextBox).Text.Trim), EarliestDate, LatestDate)
                            Else
                                DateOK = False
                            End If
                        ElseIf AutoTextExecuteValues.CurrentEntryType = "10" Then
                            'Source Amendments
                            If TryNormaliseToStandardGEDCOMDate(SourceEditInformation.FactDate, False) = True Then
                                ReturnEarliestLatestDate(NormaliseToStandardGEDCOMDate(SourceEditInformation.FactDate.Trim), EarliestDate, LatestDate)
                            Else
                                DateOK = False
                            End If
                        Else
                            ' A census with several years in its dropdown uses the census date
                            ' text box, and every other entry type uses the event date control.
                            ' IIf evaluates both arguments either way.
                            ReturnEarliestLatestDate(CStr(IIf(AutoTextExecuteValues.CurrentEntryType = "01", CType(frmMain.txtcensusdate, TextBox).Text, frmMain.ConEventDate.DateGedcomValue)), EarliestDate, LatestDate)
                        End If
                        If DateOK = True Then
                            ' When both ends fall in the same year, that year is returned. A year
                            ' of 1 is treated as no lower bound and 9999 as no upper bound, so the
                            ' other end is used. A range with two real ends, such as 1850 and
                            ' 1855, matches no branch and leaves the year empty.
                            If Year(EarliestDate) = Year(LatestDate) Then
                                If Year(EarliestDate) > 1 Then
                                    ReturnText = CStr(Year(EarliestDate))
                                End If
                            ElseIf Year(EarliestDate) = 1 Then
                                'have an upper, but no lower
                                ReturnText = CStr(Year(LatestDate))
                            ElseIf Year(LatestDate) = 9999 Then
                                'have a lower, but no upper
                                ReturnText = CStr(Year(EarliestDate))
                            End If
                        End If

                    End If
                    ' Example mode overrides the computed value only after the lookup has already
                    ' run.
                    If AutoTextExecuteValues.Example Then ReturnText = "1851"

                ' All three keywords go through ParseDateTag with the qualifier. They differ only
                ' in which date field supplies the value.
                Case "DATE", "DATEREGISTERED", "MARRIAGEDATE"
                    Dim DateVal As String = ""
                    ' Example mode uses "30 MAR 1851" for DATE and "1 APR 1851" for the other two
                    ' keywords.
                    If AutoTextExecuteValues.Example Then
                        If KeyWordValue = "DATE" Then
                            DateVal = "30 MAR 1851"
                        Else
                            DateVal = "1 APR 1851"
                        End If
                    Else
                        ' In the source convert window only DATE has a source, so DATEREGISTERED
                        ' and MARRIAGEDATE pass an empty string to ParseDateTag.
                        If AutoTextExecuteValues.SourceConvert Then
                            'Source convert window
                            If KeyWordValue = "DATE" Then
                                DateVal = CType(CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).txtDate, TextBox).Text
                            End If

                        Else
                            ' Censuses and amendments use one date field for all three keywords.
                            ' This is checked before the keyword-specific fields, so those fields
                            ' are never read for entry types "01" or "10".
                            If AutoTextExecuteValues.CurrentEntryType = "01" Then
                                'censuses - use the census date field
                                DateVal = CType(frmMain.txtcensusdate, TextBox).Text
                            ElseIf AutoTextExecuteValues.CurrentEntryType = "10" Then
                                'source amendments
                                DateVal = SourceEditInformation.FactDate
                            ElseIf KeyWordValue = "DATEREGISTERED" And (AutoTextExecuteValues.CurrentEntryType = "04" Or AutoTextExecuteValues.CurrentEntryType = "06" Or AutoTextExecuteValues.CurrentEntryType = "03") Then
                                ' A registration date is used only for entry types 04, 06 and 03,
                                ' and a marriage date only for type 06. All other combinations
                                ' fall back to the event date.
                                DateVal = frmMain.ConRegistrationOrDeathDate.DateGedcomValue
                            ElseIf KeyWordValue = "MARRIAGEDATE" And AutoTextExecuteValues.CurrentEntryType = "06" Then
                                DateVal = frmMain.conMarriageDate.DateGedcomValue
                            Else
                                'we use ConEventDate
                                DateVal = frmMain.ConEventDate.DateGedcomValue

                            End If
                        End If
                    End If
                    ' ParseDateTag receives the raw date text and the qualifier, and its result is
                    ' the keyword's value.
                    ReturnText = ParseDateTag(DateVal, Keyword2Value)

                ' The qualifier does double duty. FULL is passed as a flag to the place lookups,
                ' and SHORT or MEDIUM trim the result afterwards.
                Case "PLACE", "MARRIAGEPLACE"
                    Dim PlaceVal As String = ""
                    ' Unlike ADDR, example mode here skips the lookup entirely.
                    If AutoTextExecuteValues.Example Then
                        'This is an example
                        PlaceVal = "Preston, Lancashire, UK"
                    Else
                        If AutoTextExecuteValues.SourceConvert Then
                            'Source convert window
                            PlaceVal = CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).conPlaceAddress.AutoTextPlace(False, Keyword2Value = "FULL")
                        ElseIf AutoTextExecuteValues.CurrentEntryType = "06" And KeyWordValue = "MARRIAGEPLACE" Then
                            'Marriage Place address
                            PlaceVal = frmMain.conMarriagePlace.ConPlaceAddress.AutoTextPlace(AutoTextExecuteValues.SourceTemplateField, Keyword2Value = "FULL")
                        ElseIf AutoTextExecuteValues.CurrentEntryType = "10" Then
                            'Source amendments
                            PlaceVal = SourceEditInformation.FactPlace
                        Else
                            ' The default place control is used for every entry type not handled
                            ' above, including MARRIAGEPLACE outside entry type 06.
                            PlaceVal = frmMain.ConPlaceAddress.AutoTextPlace(AutoTextExecuteValues.SourceTemplateField, Keyword2Value = "FULL")
                        End If
                    End If
                    ' Any qualifier other than SHORT or MEDIUM, including FULL or an empty one,
                    ' returns the place as looked up.
                    If Keyword2Value = "SHORT" Then
                        ReturnText = GetShortPlaceAddress(PlaceVal)
                    ElseIf Keyword2Value = "MEDIUM" Then
                        ReturnText = GetMediumPlaceAddress(PlaceVal)
                    Else
                        ReturnText = PlaceVal
                    End If

                ' Addresses follow the same source order as PLACE, except that amendments are
                ' checked before the marriage address.
                Case "ADDR", "MARRIAGEADDRESS"
                    Dim PlaceVal As String = ""
                    ' The source convert window passes False as the first flag, whatever
                    ' SourceTemplateField holds.
                    If AutoTextExecuteValues.SourceConvert Then
                        'Source convert window
                        PlaceVal = CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).conPlaceAddress.AutoTextAddress(False, Keyword2Value = "FULL")
                    ElseIf AutoTextExecuteValues.CurrentEntryType = "10" Then
                        'Source amendments
                        PlaceVal = SourceEditInformation.FactAddress
                    ElseIf AutoTextExecuteValues.CurrentEntryType = "06" And KeyWordValue = "MARRIAGEADDRESS" Then
                        'Marriage Place address
                        PlaceVal = frmMain.conMarriagePlace.ConPlaceAddress.AutoTextAddress(AutoTextExecuteValues.SourceTemplateField, Keyword2Value = "FULL")
                    Else
                        ' This is the fallback for all other entry types, and for MARRIAGEADDRESS
                        ' outside entry type 06.
                        PlaceVal = frmMain.ConPlaceAddress.AutoTextAddress(AutoTextExecuteValues.SourceTemplateField, Keyword2Value = "FULL")
                    End If
                    ' Here the example text replaces a value that has already been looked up.
                    ' Types 01, 06 and 04 get a street address, and all other types get a church
                    ' name.
                    If AutoTextExecuteValues.Example Then
                        If AutoTextExecuteValues.CurrentEntryType = "01" Or AutoTextExecuteValues.CurrentEntryType = "06" Or AutoTextExecuteValues.CurrentEntryType = "04" Then
                            PlaceVal = "14 High Street"
                        Else
                            PlaceVal = "St. John the Divine Parish Church"
                        End If
                    End If
                    ' The SHORT or MEDIUM trimming is also applied to the example text.
                    If Keyword2Value = "SHORT" Then
                        ReturnText = GetShortPlaceAddress(PlaceVal)
                    ElseIf Keyword2Value = "MEDIUM" Then
                        ReturnText = GetMediumPlaceAddress(PlaceVal)
                    Else
                        ReturnText = PlaceVal
                    End If

                ' OTHER reads the same source order as REF: the source convert text box, then
                ' amendment data, then the main form's reference control.
                Case "OTHER"
                    If AutoTextExecuteValues.SourceConvert Then
                        'Source convert window
                        ReturnText = CType(CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).txtOther, TextBox).Text
                    ElseIf AutoTextExecuteValues.CurrentEntryType = "10" Then
                        'Source amendments
                        ReturnText = SourceEditInformation.OtherInfo
                    Else
                        ReturnText = frmMain.ConRefIDOther.Other
                    End If
                    ' In example mode the value is replaced after the lookup.
                    If AutoTextExecuteValues.Example Then ReturnText = "John Smith"

                ' In example mode the sample reference depends on the entry type. Censuses get a
                ' census-style reference and every other type gets the second sample.
                Case "REF"
                    If AutoTextExecuteValues.SourceConvert Then
                        'Source convert window
                        ReturnText = CType(CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).txtRefID, TextBox).Text
                    ElseIf AutoTextExecuteValues.CurrentEntryType = "10" Then
                        'Source amendments
                        ReturnText = SourceEditInformation.Reference
                    Else
                        ReturnText = frmMain.ConRefIDOther.Reference
                    End If
                    If AutoTextExecuteValues.Example Then
                        If AutoTextExecuteValues.CurrentEntryType = "01" Then
                            'Census
                            ReturnText = "HO107/65/3"
                        Else
                            'civreg
                            ReturnText = "PreJoh1851"
                        End If
                    End If

                ' Neither the source convert window nor source amendments has an index, so both
                ' give an empty value.
                Case "INDEX"
                    If AutoTextExecuteValues.SourceConvert = True Or AutoTextExecuteValues.CurrentEntryType = "10" Then
                        ReturnText = ""
                    Else
                        ReturnText = frmMain.ConRefIDOther.Index
                    End If
                    If AutoTextExecuteValues.Example Then ReturnText = "100"

                ' The source convert window reads the country from the census object selected in
                ' its dropdown, and gives an empty value when nothing is selected.
                Case "COUNTRY"
                    If AutoTextExecuteValues.SourceConvert Then
                        'Source convert window
                        ReturnText = ""
                        ' Without this check, the cast on the next line would fail when nothing is
                        ' selected.
                        If CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).ddlCensus.SelectedItem IsNot Nothing Then
                            ReturnText = CType(CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).ddlCensus.SelectedItem, clsCensus).Country
                        End If
                    ElseIf AutoTextExecuteValues.CurrentEntryType = "01" Then
                        'Censuses
                        ReturnText = frmMain.DDLCensusCountries.Text
                    ElseIf AutoTextExecuteValues.CurrentEntryType = "10" AndAlso SourceEditInformation.SourceType = "01" Then
                        'Amended censuses
                        If Not SourceEditInformation.CensusInfo Is Nothing Then ReturnText = SourceEditInformation.CensusInfo.Country
                    Else
                        'Blank
                        ReturnText = ""
                    End If
                    ' Example mode always gives "England", whatever the entry type.
                    If AutoTextExecuteValues.Example Then ReturnText = "England"

                ' For censuses, source amendments and the source convert window, the key person
                ' comes from CensusOrEditKeyPersonValues. Probate types 07 and 08 use the selected
                ' probate key person. All other types defer to the main individual name control.
                Case "KEYPERSON"
                    'This is for Censuses, Civil Registration and Baptisms / Burials
                    'Civreg, Baptism & Burial
                    If AutoTextExecuteValues.Example Then
                        'This is an example
                        ReturnText = ExamplePerson(Keyword2Value, EnumIndividualType.IndMain1)
                    ElseIf AutoTextExecuteValues.CurrentEntryType = "01" Or AutoTextExecuteValues.CurrentEntryType = "10" Or AutoTextExecuteValues.SourceConvert = True Then
                        ' False marks this as the key person rather than the spouse. The convert
                        ' flag and calling form let the helper read from the convert window.
                        ReturnText = CensusOrEditKeyPersonValues(Keyword2Value, AutoTextExecuteValues.CurrentEntryType, False, AutoTextExecuteValues.SourceConvert, AutoTextExecuteValues.CallingForm)
                    ElseIf AutoTextExecuteValues.CurrentEntryType = "08" Or AutoTextExecuteValues.CurrentEntryType = "07" Then
                        ' An index of -1 or less means no key person is available, and the value
                        ' stays empty.
                        Dim KeyPersonIndex As Integer = frmMain.conProbateMI.GetKeyPersonIndex
                        If KeyPersonIndex > -1 Then
                            If Keyword2Value = "" Then Keyword2Value = "FULL"
                            ReturnText = frmMain.conProbateMI.AutoTextKeyWord(KeyPersonIndex, Keyword2Value, AutoTextExecuteValues.SourceTemplateField)
                        End If
                    Else
                        'PersonID Value is returned further down
                        PersonID = frmMain.ConIndividualNameID
                        ' The final PersonID step turns this into text. That step needs the
                        ' control to be enabled and checked.
                        CheckForID = True
                    End If

                ' A spouse in example mode uses the second sample individual type.
                Case "SPOUSE"
                    If AutoTextExecuteValues.Example Then
                        'This is an example
                        ReturnText = ExamplePerson(Keyword2Value, EnumIndividualType.IndMain2)
                    ElseIf AutoTextExecuteValues.CurrentEntryType = "01" Or AutoTextExecuteValues.CurrentEntryType = "10" Then
                        ' The spouse passes False and Nothing for the convert arguments, so the
                        ' source convert window is never consulted for SPOUSE.
                        ReturnText = CensusOrEditKeyPersonValues(Keyword2Value, AutoTextExecuteValues.CurrentEntryType, True, False, Nothing)
                    Else
                        'PersonID Value is returned further down
                        PersonID = frmMain.ConSpouseNameID
                        CheckForID = True
                    End If

                ' The four parent keywords have no example or entry-type handling and always read
                ' the main form's name controls through the PersonID step.
                Case "KEYFATHER"
                    PersonID = frmMain.ConFatherNameID
                    CheckForID = True

                Case "KEYMOTHER"
                    PersonID = frmMain.ConMotherNameID
                    CheckForID = True

                Case "SPOUSEFATHER"
                    PersonID = frmMain.ConSpouseFatherNameID
                    CheckForID = True

                Case "SPOUSEMOTHER"
                    PersonID = frmMain.ConSpouseMotherNameID
                    CheckForID = True

                ' The informant control is the default. For entry type 06, a Father or Mother
                ' birth registration person selection switches to that parent's control instead.
                Case "INFORMANT"
                    PersonID = frmMain.ConInformant.conInformantName
                    CheckForID = True
                    If AutoTextExecuteValues.CurrentEntryType = "06" Then
                        If frmMain.conBirthRegistrationPerson.Value = ASBirthRegistrationPerson.RegistrationPersonEnum.Father Then
                            PersonID = frmMain.ConFatherNameID
                        ElseIf frmMain.conBirthRegistrationPerson.Value = ASBirthRegistrationPerson.RegistrationPersonEnum.Mother Then
                            PersonID = frmMain.ConMotherNameID
                        End If
                    End If

                ' Both keywords read the same text box, trimmed.
                Case "MINISTER", "REGISTRAR"
                    ReturnText = frmMain.ConMinister.txtMinister.Text.Trim

                Case "MARRIAGETYPE"
                    ReturnText = frmMain.ConMarriageType.cmbMarriageType.Text.Trim


                ' Outside censuses this keyword falls through and gives an empty string.
                Case "COLUMNCOUNT"
                    'Censuses Only
                    If AutoTextExecuteValues.CurrentEntryType = "01" Then
                        ' These Return statements leave the method directly, so the column count
                        ' skips both the Nothing check and the RTF escaping.
                        If AutoTextExecuteValues.SourceConvert Then
                            'Source convert window
                            Return CStr(CType(AutoTextExecuteValues.CallingForm, frmSourceConvert).GrdCensus.Columns.Count)
                        Else
                            Return CStr(frmMain.GrdCensus.Columns.Count)
                        End If
                    End If

                ' The plain ASSOCLIST keyword uses the same qualifier-to-style mapping as
                ' ASSOCLIST[..], with "*" as the tag.
                Case "ASSOCLIST"
                    If Keyword2Value = "COMMACR" Then
                        ReturnText = frmMain.ConLinkedIndividuals.AutoText(1, "*", AutoTextExecuteValues.RTF)
                    ElseIf Keyword2Value = "COMMA.AND" Then
                        ReturnText = frmMain.ConLinkedIndividuals.AutoText(2, "*", AutoTextExecuteValues.RTF)
                    Else
                        ReturnText = frmMain.ConLinkedIndividuals.AutoText(0, "*", AutoTextExecuteValues.RTF)
                    End If
                    ' In RTF mode the list text is left unescaped, matching the bracketed form.
                    If AutoTextExecuteValues.RTF Then bROpenBrack = False

                ' Probate types give the number of probate individuals. Censuses give the convert
                ' form's loop count or the main grid's row count. Other types stay empty unless
                ' example mode sets "2".
                Case "PERSONCOUNT"
                    'Either the number of probate key people or the number of rows in the censuses grid
                    If AutoTextExecuteValues.CurrentEntryType = "08" Or AutoTextExecuteValues.CurrentEntryType = "07" Then
                        ReturnText = CStr(frmMain.conProbateMI.Individuals.Count)
                    ElseIf AutoTextExecuteValues.CurrentEntryType = "01" Then
                        'Censuses
                        If AutoTextExecuteValues.SourceConvert = True Then
                            'Source convert window
                            ReturnText = CStr(AutoTextExecuteValues.IndividualsToLoopThrough)
                        Else
                            ReturnText = CStr(frmMain.GrdCensus.RowCount)
                        End If
                    End If
                    If AutoTextExecuteValues.Example Then ReturnText = "2"

                Case "SYSTEM"
                    ReturnText = ParseSystemKeyword(Keyword2Value)

                ' AssocIndID is supplied by the caller in the shared execute values. A value of -1
                ' or less means no associated person, and the value is empty.
                Case "ASSOCPERSON"
                    'Retrives an Identifer from ASAssociatedIndividuals

                    If AutoTextExecuteValues.AssocIndID > -1 Then

                        ' When RTF linking is enabled, the name is wrapped as
                        ' <rec=ID,"name",text>. For example, ID 5 gives <rec=5,"…",text>, with
                        ' quotes in the name escaped by EscapeFunctionString. bROpenBrack stays
                        ' True here, so the whole string is still RTF-escaped at the end.
                        If AutoTextExecuteValues.RTF = True And Opt.GetBooleanValue("RTFLinkIndividuals", "00") = True Then
                            ReturnText = "<rec=" & AutoTextExecuteValues.AssocIndID.ToString & ",""" & EscapeFunctionString(frmMain.ConLinkedIndividuals.AutoTextKeyWord(AutoTextExecuteValues.AssocIndID, Keyword2Value), True) & """,text>"
                        Else
                            ReturnText = frmMain.ConLinkedIndividuals.AutoTextKeyWord(AutoTextExecuteValues.AssocIndID, Keyword2Value)
                        End If
                    Else
                        ReturnText = ""

                    End If

                ' The census grid output is returned unescaped, whether it comes from the convert
                ' form or from the current census.
                Case "CENSUSGRID"
                    If AutoTextExecuteValues.SourceConvert Then
                        'Source convert window
                        ReturnText = AutoTextCensusConvert(CType(AutoTextExecuteValues.CallingForm, frmSourceConvert))
                        bROpenBrack = False
                    Else
                        ' Outside the convert window the grid is built only for censuses. Other
                        ' entry types give an empty value that is still escaped in RTF mode.
                        If AutoTextExecuteValues.CurrentEntryType = "01" Then
                            ReturnText = AutoTextCensus(CurrentCensus, AutoTextExecuteValues)
                            bROpenBrack = False
                        End If
                    End If

                ' The entry type, the convert flag and the calling form are passed on, so the
                ' helper can choose its source the same way the branches above do.
                Case "SOURCETYPE"
                    ReturnText = GetSourceTypeKeywordValue(AutoTextExecuteValues.CurrentEntryType, AutoTextExecuteValues.SourceConvert, AutoTextExecuteValues.CallingForm)

                Case "SOURCESUBTYPE"
                    ReturnText = frmMain.ConRefIDOther.Type
                ' RepositoryToAdd is used without a Nothing check, so this keyword relies on the
                ' caller having set it.
                Case "REPOSITORY"
                    'Repository within the repository citation in SOURCE 
                    ReturnText = RepositoryToAdd.GetAutoTextValue(Keyword2Value)

                ' The RTF title, head and normal markers are returned as they are. Escaping them
                ' would turn the control codes into literal text.
                Case "RTF-TITLE"
                    ReturnText = RTFTitleON
                    bROpenBrack = False
                Case "RTF-TITLE.OFF"
                    ReturnText = RTFTitleOFF
                    bROpenBrack = False
                Case "RTF-HEAD"
                    ReturnText = RTFHeadON
                    bROpenBrack = False
                Case "RTF-HEAD.OFF"
                    ReturnText = RTFHeadOFF
                    bROpenBrack = False
                Case "RTF-NORMAL"
                    ReturnText = RTFNormalON
                    bROpenBrack = False
                Case "RTF-NORMAL.OFF"
                    ReturnText = RTFNormalOFF
                    bROpenBrack = False
                ' "RTF-WIDTH" is 9 characters, so Substring(9, Length - 9) gives the number. For
                ' example, "RTF-WIDTH10" gives "10". Outside RTF mode the width is an empty
                ' string.
                Case "RTF-WIDTH1", "RTF-WIDTH2", "RTF-WIDTH3", "RTF-WIDTH4", "RTF-WIDTH5", "RTF-WIDTH6", "RTF-WIDTH7", "RTF-WIDTH8", "RTF-WIDTH9", "RTF-WIDTH10"
                    ReturnText = CStr(IIf(AutoTextExecuteValues.RTF, CalculateColumnWidth(KeyWordValue.Substring(9, KeyWordValue.Length - 9)), ""))
                ' The flag is set on the shared execute values object, so the caller sees it after
                ' this call returns. The keyword itself produces no text.
                Case "//"
                    'Start a comment until the next line
                    AutoTextExecuteValues.CommentOn = True
                    ReturnText = ""
                ' TidyOn stays set in the execute values until a TIDY.OFF keyword clears it.
                Case "TIDY.ON"
                    'Start Tidy up - the removal of comma's etc
                    AutoTextExecuteValues.TidyOn = True
                    ReturnText = ""
                Case "TIDY.OFF"
                    'Stop Tidy up - the removal of comma's etc
                    AutoTextExecuteValues.TidyOn = False
                    ReturnText = ""
            End Select
        End If

        ' The name control is read only when it is both enabled and checked. Otherwise the value
        ' stays empty even though a person keyword matched.
        If CheckForID = True Then
            'PersonID Value is returned here
            If PersonID.Enabled And PersonID.Checked Then
                ' An empty qualifier defaults to FULL, as in the probate person branches.
                If Keyword2Value = "" Then Keyword2Value = "FULL"
                ReturnText = PersonID.AutoTextKeyWord(Keyword2Value, AutoTextExecuteValues.SourceTemplateField)
            End If
        End If

        ' A String compared with Nothing is also true for an empty string, so this turns a Nothing
        ' from any callee into "".
        If ReturnText = Nothing Then ReturnText = ""
        ' Escaping happens only in RTF mode, and only when no branch produced ready-made RTF.
        ' Plain-text output is always returned unchanged.
        If bROpenBrack And AutoTextExecuteValues.RTF Then
            Return EscapeString(ReturnText, AutoTextExecuteValues.RTF)
        Else
            Return ReturnText
        End If


    End Function

End Class
