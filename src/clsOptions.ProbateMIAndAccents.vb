' Supplies the default option sets for two record kinds and manages the accent table, which maps a
' base character to a string of alternative characters. The two default routines write each option
' through SetStringValue, SetBooleanValue and SetIntegerValue under a fixed group code: "08" for
' one set and "07" for the other. The accent table lives in the class's Accents collection and is
' mirrored into one string option, "Accents" in group "00". AccentsDictionaryToRegEntryConvert
' flattens the table into that string and AccentsRegEntryToDictionaryConvert rebuilds the table
' from it, so a change to Accents is only kept once the first of these is called.
' SetAccentDefaults supplies a built-in table, and AccentsFileFHImport reads an accent.dat file
' from the user's application data folder, replacing or merging into the table before saving it.
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.IO
Imports System.Diagnostics
Imports System.ComponentModel
Imports System.Security.Cryptography

Partial Public Class clsOptions

    ''' <summary>
    ''' Writes the "08" group's options; calling it again overwrites the current values with these
    ''' defaults. Only ImagePath and CopyToImagePath pass False as the last argument.
    ''' </summary>
    Public Sub SetMIDefaultValues()
        SetStringValue("ImagePath", "", "08", True, False)
        SetBooleanValue("ImageRenameSet", False, "08", True, True)
        SetBooleanValue("ImageRename", False, "08", True, True)
        SetIntegerValue("ImageTitleOption", -1, "08", True, True)
        SetIntegerValue("ImageTitleOptionPaste", -1, "08", True, True)
        SetIntegerValue("ImageRenamePaste", -1, "08", True, True)
        SetStringValue("CopyToImagePath", "", "08", True, False)
        SetStringValue("FlagName", "", "08", True, True)
        SetStringValue("FlagTag", "", "08", True, True)
        SetStringValue("SourceConvertAutoTemplate", "", "08", True, True)
        SetIntegerValue("AssociatedIndividualDefault", 0, "08", True, True)
        ' A semicolon-separated list of PREFIX:value entries, using the TEXT: and TYPE: prefixes.
        SetStringValue("SourceFilter", "TEXT:M.I.;TYPE:MI;TEXT:Grave;TYPE:Grave;TEXT:Memorial;TEXT:Monumental;TEXT:Tomb", "08", True, True)
        SetIntegerValue("Method", ESourceTitleMethod.eMethodTemplate, "08", True, True)
        ' Method1ShortTitleTemplate below holds this identical string, and ImageTemplate is this
        ' string followed by " ({IMAGEINFO})". Each is a separate copy, so editing one leaves the
        ' others as they are.
        SetStringValue("Method1TitleTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {KEYPERSON.FULL} =IF[{KEYPERSON.DEATHDATE.YEAR}%(d. {KEYPERSON.DEATHDATE.YEAR})%] =IF[=OR[=EQUALS[{PERSONCOUNT}%1]%=EQUALS[{PERSONCOUNT}%0]]%%=IF[=EQUALS[{PERSONCOUNT}%2]% & one other% & =WORDNUM[=SUB[{PERSONCOUNT}%1]%1] others]]", "08", True, True)
        SetStringValue("ImageTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {KEYPERSON.FULL} =IF[{KEYPERSON.DEATHDATE.YEAR}%(d. {KEYPERSON.DEATHDATE.YEAR})%] =IF[=OR[=EQUALS[{PERSONCOUNT}%1]%=EQUALS[{PERSONCOUNT}%0]]%%=IF[=EQUALS[{PERSONCOUNT}%2]% & one other% & =WORDNUM[=SUB[{PERSONCOUNT}%1]%1] others]] ({IMAGEINFO})", "08", True, True)
        SetBooleanValue("Method1ReferenceInPublicationInformation", True, "08", True, True)
        SetBooleanValue("Method1ReferenceInWhereInSource", False, "08", True, True)
        SetBooleanValue("Method1AddSourceData", False, "08", True, True)
        SetIntegerValue("Method2AddImages", ESourceImage.eAddImages, "08", True, True)
        SetBooleanValue("Method2AddImagesJustMainFact", False, "08", True, True)
        ' Method2ShortTitleTemplate below repeats this same string.
        SetStringValue("Method2TitleTemplate", "{SOURCETYPE}s {PLACE} ({ADDRESS})", "08", True, True)
        SetBooleanValue("Method2SharedNote", True, "08", True, True)
        SetStringValue("SourceType", "{SOURCETYPE}", "08", True, True)
        SetIntegerValue("CitationEntryDate", 0, "08", True, True)
        SetStringValue("CertaintyAssessment", "", "08", True, True)
        SetBooleanValue("SuggestOccupation", False, "08", True, True)
        SetBooleanValue("OccupationResidenceRecordAge", False, "08", True, True)
        SetBooleanValue("OccupationRecordPlace", True, "08", True, True)
        SetBooleanValue("OccupationResidenceDateAvailable", True, "08", True, True)
        SetBooleanValue("OccupationResidenceEstimateDate", True, "08", True, True)
        SetBooleanValue("OccupationResidenceBeforeDate", False, "08", True, True)
        SetBooleanValue("BirthEvents", True, "08", True, True)
        SetBooleanValue("BirthEventsAlwaysOffer", False, "08", True, True)
        SetBooleanValue("BirthExistingCitation", False, "08", True, True)
        SetBooleanValue("WarnIfNoSourceText", True, "08", True, True)
        SetBooleanValue("WarnIfNoImages", True, "08", True, True)
        SetBooleanValue("WarnIfNoRefID", True, "08", True, True)
        SetBooleanValue("WarnIfNoRepository", False, "08", True, True)
        SetBooleanValue("RetainSource", True, "08", True, True)
        SetBooleanValue("RetainRepository", True, "08", True, True)
        SetBooleanValue("RetainPlace", True, "08", True, True)
        SetBooleanValue("RetainAddress", True, "08", True, True)
        SetBooleanValue("RetainDate", True, "08", True, True)
        ' "RetainRef ID" and "RetainOther Info" contain spaces, so code that reads these options
        ' must use exactly this spelling.
        SetBooleanValue("RetainRef ID", True, "08", True, True)
        SetBooleanValue("RetainOther Info", True, "08", True, True)
        SetBooleanValue("DisplayRetainForm", True, "08", True, True)
        SetStringValue("ImageKeywords", "-", "08", True, True)
        SetBooleanValue("DeathEvents", True, "08", True, True)
        SetBooleanValue("DeathExistingCitation", True, "08", True, True)
        SetIntegerValue("DeathDateDays", 3, "08", True, True)
        SetBooleanValue("DeathDateMonthOnly", False, "08", True, True)
        SetBooleanValue("DeathDatesBefore", False, "08", True, True)
        SetBooleanValue("BurialEvents", True, "08", True, True)
        SetBooleanValue("BurialExistingCitation", True, "08", True, True)
        SetIntegerValue("BurialDateDays", 3, "08", True, True)
        SetBooleanValue("BurialDateMonthOnly", False, "08", True, True)
        SetBooleanValue("BurialDatesAfter", False, "08", True, True)
        SetBooleanValue("AutoTextUseMarriedName", True, "08", True, True)
        SetBooleanValue("ShortTitle", False, "08", True, True)
        SetStringValue("Method1ShortTitleTemplate", "{SOURCETYPE} {PLACE} ({ADDR}) {KEYPERSON.FULL} =IF[{KEYPERSON.DEATHDATE.YEAR}%(d. {KEYPERSON.DEATHDATE.YEAR})%] =IF[=OR[=EQUALS[{PERSONCOUNT}%1]%=EQUALS[{PERSONCOUNT}%0]]%%=IF[=EQUALS[{PERSONCOUNT}%2]% & one other% & =WORDNUM[=SUB[{PERSONCOUNT}%1]%1] others]]", "08", True, True)
        SetStringValue("Method2ShortTitleTemplate", "{SOURCETYPE}s {PLACE} ({ADDRESS})", "08", True, True)
        SetStringValue("Assessment", "", "08", True, True)
        SetBooleanValue("Method2TemplateSourcesCitationFieldsOnly", True, "08", True, True)
        SetBooleanValue("ShowIndexField", True, "08", True, True)
        SetStringValue("DefaultType", "Gravestone", "08", True, True)
        SetBooleanValue("TypeRetain", False, "08", True, True)
        SetBooleanValue("ShowTypeList", True, "08", True, True)
        SetStringValue("TypeListName", "Monumental Inscription Subtype", "08", True, True)
        SetBooleanValue("OccupationList", True, "08", True, True)
        SetStringValue("OccupationListName", "Occupation", "08", True, True)
        SetBooleanValue("CustomFact", False, "08", True, True)
        SetStringValue("CustomFactName", "Monumental Inscription", "08", True, True)
        SetBooleanValue("CustomFactDate", True, "08", True, True)
        SetBooleanValue("CustomFactAge", True, "08", True, True)
        SetBooleanValue("Method1DisplaySourceNote", True, "08", True, True)
    End Sub
    ''' <summary>
    ''' Follows the same pattern as SetMIDefaultValues for the "07" group, with the last argument
    ''' False on the same two path options. It adds will, probate, administration, possession and
    ''' estate-value options. It omits the death and burial day options, the burial options and the
    ''' custom fact options that the "08" set writes.
    ''' </summary>
    Public Sub SetProbateDefaultValues()
        SetStringValue("ImagePath", "", "07", True, False)
        SetBooleanValue("ImageRenameSet", False, "07", True, True)
        SetBooleanValue("ImageRename", False, "07", True, True)
        SetIntegerValue("ImageTitleOption", -1, "07", True, True)
        SetIntegerValue("ImageTitleOptionPaste", -1, "07", True, True)
        SetIntegerValue("ImageRenamePaste", -1, "07", True, True)
        SetStringValue("CopyToImagePath", "", "07", True, False)
        SetStringValue("FlagName", "", "07", True, True)
        SetStringValue("FlagTag", "", "07", True, True)
        SetStringValue("SourceConvertAutoTemplate", "", "07", True, True)
        SetIntegerValue("AssociatedIndividualDefault", 0, "07", True, True)
        SetStringValue("SourceFilter", "TEXT:Probate;TYPE:Will;TEXT:Probate;TYPE:Will", "07", True, True)
        SetIntegerValue("Method", ESourceTitleMethod.eMethodTemplate, "07", True, True)
        ' Method1ShortTitleTemplate holds the identical string, and ImageTemplate is this string
        ' with " ({IMAGEINFO})" appended.
        SetStringValue("Method1TitleTemplate", "{SOURCESUBTYPE} {KEYPERSON}=IF[{KEYPERSON.WILLDATE}% {KEYPERSON.WILLDATE.YEAR}% {KEYPERSON.PROBATEDATE.YEAR}]", "07", True, True)
        SetStringValue("ImageTemplate", "{SOURCESUBTYPE} {KEYPERSON}=IF[{KEYPERSON.WILLDATE}% {KEYPERSON.WILLDATE.YEAR}% {KEYPERSON.PROBATEDATE.YEAR}] ({IMAGEINFO})", "07", True, True)
        SetBooleanValue("Method1ReferenceInPublicationInformation", True, "07", True, True)
        SetBooleanValue("Method1ReferenceInWhereInSource", False, "07", True, True)
        SetIntegerValue("Method2AddImages", ESourceImage.eAddImages, "07", True, True)
        ' This is True here but False in the "08" defaults.
        SetBooleanValue("Method2AddImagesJustMainFact", True, "07", True, True)
        SetStringValue("Method2TitleTemplate", "{SOURCESUBTYPE}", "07", True, True)
        SetBooleanValue("Method2SharedNote", True, "07", True, True)
        SetStringValue("SourceType", "{SOURCESUBTYPE}", "07", True, True)
        SetIntegerValue("CitationEntryDate", 0, "07", True, True)
        SetStringValue("CertaintyAssessment", "", "07", True, True)
        SetBooleanValue("SuggestOccupation", False, "07", True, True)
        SetBooleanValue("OccupationRecordPlace", True, "07", True, True)
        SetBooleanValue("OccupationResidenceBeforeDate", False, "07", True, True)
        SetBooleanValue("BirthEvents", True, "07", True, True)
        SetBooleanValue("BirthEventsAlwaysOffer", False, "07", True, True)
        SetBooleanValue("BirthExistingCitation", False, "07", True, True)
        SetBooleanValue("BirthExistingCitation", False, "07", True, True)
        SetBooleanValue("WarnIfNoSourceText", True, "07", True, True)
        SetBooleanValue("WarnIfNoImages", True, "07", True, True)
        SetBooleanValue("WarnIfNoRefID", True, "07", True, True)
        SetBooleanValue("WarnIfNoRepository", False, "07", True, True)
        SetBooleanValue("RetainSource", True, "07", True, True)
        SetBooleanValue("RetainRepository", True, "07", True, True)
        SetBooleanValue("RetainPlace", True, "07", True, True)
        SetBooleanValue("RetainAddress", True, "07", True, True)
        SetBooleanValue("RetainDate", True, "07", True, True)
        SetBooleanValue("RetainRef ID", True, "07", True, True)
        SetBooleanValue("RetainOther Info", True, "07", True, True)
        SetBooleanValue("DisplayRetainForm", True, "07", True, True)
        SetStringValue("ImageKeywords", "-", "07", True, True)
        SetBooleanValue("DeathEvents", True, "07", True, True)
        SetBooleanValue("DeceasedBlankDate", True, "07", True, True)
        SetBooleanValue("DeathExistingCitation", False, "07", True, True)
        SetBooleanValue("AutoTextUseMarriedName", True, "07", True, True)
        SetBooleanValue("ShortTitle", False, "07", True, True)
        SetStringValue("Method1ShortTitleTemplate", "{SOURCESUBTYPE} {KEYPERSON}=IF[{KEYPERSON.WILLDATE}% {KEYPERSON.WILLDATE.YEAR}% {KEYPERSON.PROBATEDATE.YEAR}]", "07", True, True)
        SetStringValue("Method2ShortTitleTemplate", "{SOURCESUBTYPE}", "07", True, True)
        SetStringValue("Assessment", "", "07", True, True)
        SetBooleanValue("Method2TemplateSourcesCitationFieldsOnly", True, "07", True, True)
        SetBooleanValue("ShowIndexField", True, "07", True, True)
        SetStringValue("DefaultType", "Will and Probate", "07", True, True)
        SetBooleanValue("TypeRetain", False, "07", True, True)
        SetBooleanValue("ShowTypeList", True, "07", True, True)
        SetStringValue("TypeListName", "Probate Subtype", "07", True, True)
        SetBooleanValue("OccupationList", True, "07", True, True)
        SetStringValue("OccupationListName", "Occupation", "07", True, True)
        SetBooleanValue("Method1DisplaySourceNote", True, "07", True, True)
        SetBooleanValue("UseWillWitnessRole", True, "07", True, True)
        SetBooleanValue("UseWillNote", True, "07", True, True)
        SetIntegerValue("UseWillFact", 0, "07", True, True)
        SetBooleanValue("WillFactIsAttribute", True, "07", True, True)
        SetStringValue("WillFactName", "Will Reference", "07", True, True)
        SetBooleanValue("UseProbateWitnessRole", True, "07", True, True)
        SetBooleanValue("UseProbateNote", True, "07", True, True)
        SetIntegerValue("UseProbateFact", 0, "07", True, True)
        SetBooleanValue("ProbateFactIsAttribute", True, "07", True, True)
        SetStringValue("ProbateFactName", "Probate Reference", "07", True, True)
        SetBooleanValue("UseAdmon", False, "07", True, True)
        SetIntegerValue("AdmonKeyUsage", 0, "07", True, True)
        SetStringValue("AdmonKeyFactName", "Letters of Administration", "07", True, True)
        SetBooleanValue("UseAdmonWitnessRole", True, "07", True, True)
        SetBooleanValue("UseAdmonNote", True, "07", True, True)
        SetIntegerValue("UseAdmonFact", 0, "07", True, True)
        SetBooleanValue("AdmonFactIsAttribute", True, "07", True, True)
        SetStringValue("AdmonFactName", "Admon Reference", "07", True, True)
        SetBooleanValue("UsePossessionKey", False, "07", True, True)
        SetIntegerValue("PossessionKeyUsage", 0, "07", True, True)
        SetStringValue("PossessionKeyFactName", "Inventory", "07", True, True)
        SetBooleanValue("PossessionKeyBeforeDeathProbate", True, "07", True, True)
        SetBooleanValue("UsePossessionAssociated", False, "07", True, True)
        SetIntegerValue("PossessionAssociatedUsage", 0, "07", True, True)
        SetStringValue("PossessionAssociatedFactName", "Inheritance", "07", True, True)
        SetBooleanValue("PossessionAssociatedAfterWill", True, "07", True, True)
        SetBooleanValue("PossessionAssociatedAfterProbate", True, "07", True, True)
        SetBooleanValue("UseEstateValue", False, "07", True, True)
        SetIntegerValue("EstateValueUsage", 0, "07", True, True)
        SetStringValue("EstateValueFactName", "Estate Value", "07", True, True)
    End Sub
    ''' <summary>
    ''' The table is cleared first, so the result is exactly this set whatever it held before. The
    ''' final call passes False, so it refreshes the "Accents" option string without calling
    ''' SaveIndividualRegistryValue.
    ''' </summary>
    Public Sub SetAccentDefaults()
        Accents.Clear()
        ' Each key is a base character and each value is the string of alternatives stored against
        ' it. Upper- and lowercase letters are separate keys.
        Accents.Add("a"c, "àâäæ")
        Accents.Add("A"c, "ÀÂÄÆ")
        Accents.Add("c"c, "ç")
        Accents.Add("C"c, "Ç")
        Accents.Add("e"c, "éèêë")
        Accents.Add("E"c, "ÉÈÊË")
        Accents.Add("i"c, "îï")
        Accents.Add("I"c, "ÏÎ")
        Accents.Add("l"c, "ł")
        Accents.Add("L"c, "Ł")
        Accents.Add("o"c, "ôœö")
        Accents.Add("O"c, "ÔŒÖ")
        Accents.Add("s"c, "ß")
        Accents.Add("S"c, "ß")
        Accents.Add("u"c, "ùûü")
        Accents.Add("U"c, "ÙÛÜ")
        Accents.Add("y"c, "ÿ")
        Accents.Add("Y"c, "Ÿ")
        Accents.Add("$"c, "€¢£")
        Accents.Add("£"c, "€")
        Accents.Add("!"c, "¡")
        Accents.Add("?"c, "¿")
        ' Inside a VB string literal, a doubled quote is one double-quote character, so both the
        ' key and the last character of the value are a plain ".
        Accents.Add(""""c, "«»""")
        Accents.Add("'"c, "’")
        Accents.Add("."c, "·")
        Accents.Add("-"c, "–—")
        ' Space and slash serve as keys for symbols and fractions that have no letter base.
        Accents.Add(" "c, "©™®§☺✓")
        Accents.Add("/"c, "¼½¾⅓⅔⅛⅜⅝⅞")
        AccentsDictionaryToRegEntryConvert(False)
    End Sub
    ''' <summary>
    ''' Returns True if accent.dat exists in the versioned preferences folder or, failing that, the
    ''' unversioned one. Any exception while building or testing the paths is swallowed, and the
    ''' method returns False.
    ''' </summary>
    Public Function AccentsFileFHExists() As Boolean

        Dim result As Boolean = False
        Try
            Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Calico Pie\Family Historian 8\Preferences\accent.dat"
            If FileIO.FileSystem.FileExists(path) Then
                Return True
            Else
                path = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Calico Pie\Family Historian\Preferences\accent.dat"
                If FileIO.FileSystem.FileExists(path) Then
                    Return True
                End If
            End If

        Catch ex As Exception
        End Try
        Return result
    End Function

    Public Function AccentsFileFHImport(Merge As Boolean) As Boolean
        Dim ReturnValue = False
        Try

            ' The versioned folder is preferred. The fallback path is used without checking that
            ' it exists, so with neither file present the StreamReader constructor throws and the
            ' method returns False with Accents unchanged.
            Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Calico Pie\Family Historian 8\Preferences\accent.dat"
            If Not FileIO.FileSystem.FileExists(path) Then
                path = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Calico Pie\Family Historian\Preferences\accent.dat"
            End If
            Using sr As New StreamReader(path)
            Dim line As String = ""
            ' The file's entries are collected here first, and Accents is only touched after the
            ' whole file has been read. A read error partway through therefore leaves Accents as
            ' it was.
            Dim accXlate As New Dictionary(Of Char, String)
            Dim keyPart1 As String
            Do
                line = sr.ReadLine()
                If line IsNot Nothing Then
                    ' Lines without "=" are ignored. The key is the text before the first "=" and
                    ' the value is everything after it, so a value may itself contain "=".
                    If line.Contains("=") Then
                        keyPart1 = line.Substring(0, line.IndexOf("="))
                        ' A two-character key carries a case prefix. "l" takes the second
                        ' character in lowercase and "U" takes it in uppercase, so "lA=àâ" gives
                        ' key 'a' and "Ue=é" gives key 'E'. Any other prefix empties the key, and
                        ' the line is dropped.
                        If keyPart1.Length = 2 Then
                            If keyPart1.StartsWith("l") Then
                                keyPart1 = keyPart1.Substring(1).ToLower
                            ElseIf keyPart1.StartsWith("U") Then
                                keyPart1 = keyPart1.Substring(1).ToUpper
                            Else
                                keyPart1 = ""
                            End If
                        Else
                            ' Other keys must be one of these names. A bare one-character key such
                            ' as "a=..." also falls to Case Else, so it is dropped like any
                            ' unknown name.
                            Select Case keyPart1
                                Case "dollar" : keyPart1 = "$"
                                Case "pound" : keyPart1 = "£"
                                Case "xmark" : keyPart1 = "!"
                                Case "qmark" : keyPart1 = "?"
                                Case "dquote" : keyPart1 = """"
                                Case "squote" : keyPart1 = "'"
                                Case "fstop" : keyPart1 = "."
                                Case "hyphen" : keyPart1 = "-"
                                Case "space" : keyPart1 = " "
                                Case "slash" : keyPart1 = "/"
                                Case "comma" : keyPart1 = ","
                                Case Else
                                    keyPart1 = ""
                            End Select
                        End If
                        If keyPart1.Length = 1 Then
                            ' Assigning through Item rather than Add means a key repeated later in
                            ' the file replaces the earlier value instead of throwing.
                            accXlate.Item(CChar(keyPart1)) = line.Substring(line.IndexOf("=") + 1)
                        End If
                    End If
                End If
            Loop Until line Is Nothing
            ' In replace mode the table becomes exactly the file's entries.
            If Merge = False Then
                Accents.Clear()
                For Each chr As Char In accXlate.Keys
                    Accents(chr) = accXlate.Item(chr)
                Next
            Else
                ' merge
                Dim AccentsList As New List(Of Char)
                ' The keys are copied to a list first, so that Accents can be assigned inside the
                ' loop without changing the key collection being enumerated.
                For Each chr As Char In Accents.Keys
                    AccentsList.Add(chr)
                Next
                For Each chr As Char In AccentsList
                    Dim FHAccents As String = ""
                    If accXlate.TryGetValue(chr, FHAccents) Then
                        Dim CurrentAccents As String = Accents.Item(chr)
                        ' Appends each file character not already present and keeps the existing
                        ' order; current "àâ" merged with file "âä" becomes "àâä". Because
                        ' CurrentAccents grows as characters are added, a character repeated
                        ' within the file's own value is added only once.
                        For Each char0 In FHAccents
                            If Not CurrentAccents.Contains(CStr(char0)) Then
                                CurrentAccents = CurrentAccents & char0
                            End If
                        Next
                        Accents(chr) = CurrentAccents
                    End If
                Next
                ' Keys found only in the file are added with their file value unchanged.
                For Each chr As Char In accXlate.Keys
                    If Not Accents.ContainsKey(chr) Then
                        Accents(chr) = accXlate.Item(chr)
                    End If
                Next
            End If
            End Using

            ' Success is recorded before saving, so an exception thrown by the save is caught and
            ' the method still returns True.
            ReturnValue = True
            AccentsDictionaryToRegEntryConvert(True)

        Catch ex As Exception
        End Try
        Return ReturnValue

    End Function
    ''' <summary>
    ''' Flattens Accents into one string. Each entry is the key character, then its value with every
    ''' "|" doubled, then a single "|" as terminator. For {a→"à|", b→"é"} the result is "aà|||bé|",
    ''' and entry order follows the key enumeration. The string is always stored in the "Accents"
    ''' option and is saved under "00Accents" only when SaveToRegistry is True.
    ''' </summary>
    Public Sub AccentsDictionaryToRegEntryConvert(Optional SaveToRegistry As Boolean = False)
        Dim regVal As String = ""
        For Each accent In Accents.Keys
            ' The Char key becomes a one-character string here, and CChar turns it back into a
            ' Char for the lookup.
            Dim ac As String = CType(accent, String)
            Dim val As String = Accents.Item(CChar(ac))
            ' Doubling lets the decoder tell a literal "|", written as "||", apart from the
            ' terminator, which is a "|" followed by any other character or by the end of the
            ' string.
            val = val.Replace("|", "||")
            regVal &= ac & val & "|"
        Next
        SetStringValue("Accents", regVal, "00", True, True)
        If SaveToRegistry Then SaveIndividualRegistryValue("00Accents")
    End Sub
    ''' <summary>
    ''' Rebuilds Accents from the "Accents" option as the inverse of
    ''' AccentsDictionaryToRegEntryConvert. twiddle means the previous character was an unpaired
    ''' "|". Another "|" makes it a literal; any other character closes the current entry and
    ''' becomes the next key. Tracing "aà|||bé|": a is the key and à is value. The first "|" sets
    ''' twiddle, the second is kept as a literal and the third sets twiddle again. Then b closes
    ''' a→"à|" and becomes the key, é is value, and the final "|" leaves twiddle set.
    ''' </summary>
    Public Sub AccentsRegEntryToDictionaryConvert()
        Dim regVal As String = GetStringValue("Accents", "00")
        ' Clearing first means the option string fully replaces the table.
        Accents.Clear()
        Dim sAccent As String = ""
        Dim sValue As String = ""
        Dim twiddle As Boolean = False
        For Each c In regVal
            ' The first character of the string, or the one that closed the previous entry, is
            ' always taken as the key, even when it is "|".
            If sAccent = "" Then
                sAccent = c
            ElseIf twiddle And c = "|" Then
                sValue &= c
                twiddle = False
            ElseIf twiddle Then
                twiddle = False
                Accents.Add(CChar(sAccent), sValue)
                sAccent = c
                sValue = ""
            ElseIf c = "|" Then
                twiddle = True
            Else
                sValue &= c
            End If
        Next
        ' The last entry has no following character to close it, so it is added here when the
        ' string ends on its terminator. An empty option string adds nothing, and a string that
        ' does not end on a terminator leaves its trailing partial entry out.
        If twiddle Then Accents.Add(CChar(sAccent), sValue)
    End Sub

End Class
