' Fills the class's KeyWordList with every recognised keyword. Each entry is built by classKeyWord
' from a group number, a name, a second number and a flag. Many entries are then tagged with
' two-digit codes through AddSource. Group 0 holds the top-level names. An entry whose second
' number is not -1 is followed by entries whose group number matches it: DATE passes 4, and DAY,
' MONTH.NUM and the rest are added with group 4. Groups can nest two levels, as with SYSTEM to
' group 6 and its DATE to group 9, and GetKeyWord finds an entry by group and name, so every
' AddSource call depends on the matching Add having run earlier in this method.
Option Strict Off
Option Explicit On

Partial Public Class clsAutoText


    ''' <summary>
    ''' Nothing here clears KeyWordList first, so afterwards it holds whatever it held before plus
    ''' these entries. Every lookup passes a group as well as a name because names repeat across
    ''' groups: YEAR is added under groups 0, 4, 8 and 9, INDEX under 0 and 1, ID under 7 and 1, and
    ''' DATE under 0 and 6.
    ''' </summary>
    Private Sub InitialiseKeyWordList()

        'global keywords

        KeyWordList.Add(New classKeyWord(0, "//", -1, True))
        KeyWordList.Add(New classKeyWord(0, "TIDY.ON", -1, True))
        KeyWordList.Add(New classKeyWord(0, "TIDY.OFF", -1, True))
        KeyWordList.Add(New classKeyWord(0, "YEAR", -1, True))
        ' GetKeyWord(0, "YEAR") resolves to this group-0 entry rather than the YEAR entries added
        ' later under groups 4, 8 and 9, because the group is part of the lookup. The six calls
        ' attach codes 01 through 06 in that order.
        GetKeyWord(0, "YEAR").AddSource("01")
        GetKeyWord(0, "YEAR").AddSource("02")
        GetKeyWord(0, "YEAR").AddSource("03")
        GetKeyWord(0, "YEAR").AddSource("04")
        GetKeyWord(0, "YEAR").AddSource("05")
        GetKeyWord(0, "YEAR").AddSource("06")

        ' DATE passes 4, matching the group of the entries from the empty name through YEAR that
        ' follow. BIRTHDATE, DEATHDATE, BURIALDATE, WILLDATE, PROBATEDATE, MARRIAGEDATE and
        ' DATEREGISTERED pass 4 as well, so all of them share this one set of group-4 entries.
        KeyWordList.Add(New classKeyWord(0, "DATE", 4, True))
        GetKeyWord(0, "DATE").AddSource("01")
        GetKeyWord(0, "DATE").AddSource("02")
        'UPD 23.3.16
        GetKeyWord(0, "DATE").AddSource("03")
        GetKeyWord(0, "DATE").AddSource("04")
        GetKeyWord(0, "DATE").AddSource("05")
        GetKeyWord(0, "DATE").AddSource("06")
        ' Group 4 opens with an empty name. Groups 2, 3, 8, 9, 1 and 5 also have one, while groups
        ' 6, 7 and 10 do not.
        KeyWordList.Add(New classKeyWord(4, "", -1, True))
        KeyWordList.Add(New classKeyWord(4, "DAY", -1, True))
        KeyWordList.Add(New classKeyWord(4, "DAY2", -1, True))
        KeyWordList.Add(New classKeyWord(4, "DAY.ORD", -1, True))
        KeyWordList.Add(New classKeyWord(4, "MONTH.NUM", -1, True))
        KeyWordList.Add(New classKeyWord(4, "MONTH.NUM2", -1, True))
        KeyWordList.Add(New classKeyWord(4, "MONTH.SHORT", -1, True))
        KeyWordList.Add(New classKeyWord(4, "MONTH.SHORT.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(4, "MONTH.FULL", -1, True))
        KeyWordList.Add(New classKeyWord(4, "MONTH.FULL.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(4, "YEAR", -1, True))

        ' PLACE and ADDR both pass 2 and carry the same seven codes, 01 to 06 and 08, with 07
        ' absent from both. Every PLACE.PLACE, PLACE.ADDRESS, MARRIAGEPLACE and MARRIAGEADDRESS
        ' entry further down also passes 2 and shares the group-2 entries.
        KeyWordList.Add(New classKeyWord(0, "PLACE", 2, True))
        GetKeyWord(0, "PLACE").AddSource("01")
        GetKeyWord(0, "PLACE").AddSource("02")
        GetKeyWord(0, "PLACE").AddSource("03")
        GetKeyWord(0, "PLACE").AddSource("04")
        GetKeyWord(0, "PLACE").AddSource("05")
        GetKeyWord(0, "PLACE").AddSource("06")
        GetKeyWord(0, "PLACE").AddSource("08")

        KeyWordList.Add(New classKeyWord(0, "ADDR", 2, True))
        GetKeyWord(0, "ADDR").AddSource("01")
        GetKeyWord(0, "ADDR").AddSource("02")
        GetKeyWord(0, "ADDR").AddSource("03")
        GetKeyWord(0, "ADDR").AddSource("04")
        GetKeyWord(0, "ADDR").AddSource("05")
        GetKeyWord(0, "ADDR").AddSource("06")
        GetKeyWord(0, "ADDR").AddSource("08")

        ' After its empty entry, group 2 holds SHORT, MEDIUM and FULL. Group 8 repeats these three
        ' names alongside its date and name entries.
        KeyWordList.Add(New classKeyWord(2, "", -1, True))
        KeyWordList.Add(New classKeyWord(2, "SHORT", -1, True))
        KeyWordList.Add(New classKeyWord(2, "MEDIUM", -1, True))
        KeyWordList.Add(New classKeyWord(2, "FULL", -1, True))

        ' This INDEX is a group-0 entry with no codes. The group-1 INDEX added later is a separate
        ' entry that carries 01, 08 and 07.
        KeyWordList.Add(New classKeyWord(0, "OTHER", -1, True))
        KeyWordList.Add(New classKeyWord(0, "REF", -1, True))
        KeyWordList.Add(New classKeyWord(0, "INDEX", -1, True))

        ' COUNTRY gets only 01. COLUMNCOUNT, CELL[*%*], CENSUSGRID and RELATION are the other
        ' entries tagged with 01 alone.
        KeyWordList.Add(New classKeyWord(0, "COUNTRY", -1, True))
        GetKeyWord(0, "COUNTRY").AddSource("01")

        'non-personal keywords
        KeyWordList.Add(New classKeyWord(0, "KEYPERSON", 1, True))
        ' KEYPERSON just above, and SPOUSE, KEYFATHER, KEYMOTHER, SPOUSEFATHER, SPOUSEMOTHER,
        ' INFORMANT, PERSON[*] and ASSOCPERSON, all pass 1. That is the group number of the name,
        ' gender, date and other entries added later, so one set of group-1 entries serves every
        ' one of them. SPOUSE's codes are added in the order 03, 05, 04.
        KeyWordList.Add(New classKeyWord(0, "SPOUSE", 1, True))
        GetKeyWord(0, "SPOUSE").AddSource("03")
        GetKeyWord(0, "SPOUSE").AddSource("05")
        GetKeyWord(0, "SPOUSE").AddSource("04")

        ' KEYFATHER passes False as the last argument, whereas KEYPERSON and SPOUSE pass True. It
        ' carries the five codes 02 to 06.
        KeyWordList.Add(New classKeyWord(0, "KEYFATHER", 1, False))
        GetKeyWord(0, "KEYFATHER").AddSource("02")
        GetKeyWord(0, "KEYFATHER").AddSource("03")
        GetKeyWord(0, "KEYFATHER").AddSource("04")
        GetKeyWord(0, "KEYFATHER").AddSource("05")
        GetKeyWord(0, "KEYFATHER").AddSource("06")

        ' KEYMOTHER has the same five codes as KEYFATHER, but 05 is added before 04.
        KeyWordList.Add(New classKeyWord(0, "KEYMOTHER", 1, False))
        GetKeyWord(0, "KEYMOTHER").AddSource("02")
        GetKeyWord(0, "KEYMOTHER").AddSource("03")
        GetKeyWord(0, "KEYMOTHER").AddSource("05")
        GetKeyWord(0, "KEYMOTHER").AddSource("04")
        GetKeyWord(0, "KEYMOTHER").AddSource("06")

        ' SPOUSEFATHER and SPOUSEMOTHER each carry only 03.
        KeyWordList.Add(New classKeyWord(0, "SPOUSEFATHER", 1, False))
        GetKeyWord(0, "SPOUSEFATHER").AddSource("03")

        KeyWordList.Add(New classKeyWord(0, "SPOUSEMOTHER", 1, False))
        GetKeyWord(0, "SPOUSEMOTHER").AddSource("03")


        ' INFORMANT carries 04 and 06, the same pair as REGISTRAR, JUSTNAME and DESCRIPTION.
        KeyWordList.Add(New classKeyWord(0, "INFORMANT", 1, False))
        GetKeyWord(0, "INFORMANT").AddSource("04")
        GetKeyWord(0, "INFORMANT").AddSource("06")

        ' The name is stored with its brackets and asterisk, and the GetKeyWord calls below pass
        ' exactly "PERSON[*]". Any lookup must use that same text. Codes 08 and 07 are added in
        ' that order.
        KeyWordList.Add(New classKeyWord(0, "PERSON[*]", 1, False))
        GetKeyWord(0, "PERSON[*]").AddSource("08")
        GetKeyWord(0, "PERSON[*]").AddSource("07")

        ' PERSONCOUNT carries 01, 08 and 07, the same three codes as the group-1 INDEX entry.
        KeyWordList.Add(New classKeyWord(0, "PERSONCOUNT", -1, True))
        GetKeyWord(0, "PERSONCOUNT").AddSource("01")
        GetKeyWord(0, "PERSONCOUNT").AddSource("08")
        GetKeyWord(0, "PERSONCOUNT").AddSource("07")

        ' COLUMNCOUNT, like COUNTRY, gets 01 only.
        KeyWordList.Add(New classKeyWord(0, "COLUMNCOUNT", -1, True))
        GetKeyWord(0, "COLUMNCOUNT").AddSource("01")

        'minister in AutoText Birth source text
        KeyWordList.Add(New classKeyWord(0, "MINISTER", -1, True))
        ' MINISTER carries 02, 03 and 05, but not 04 or 06.
        GetKeyWord(0, "MINISTER").AddSource("02")
        GetKeyWord(0, "MINISTER").AddSource("03")
        GetKeyWord(0, "MINISTER").AddSource("05")


        KeyWordList.Add(New classKeyWord(0, "REGISTRAR", -1, True))
        GetKeyWord(0, "REGISTRAR").AddSource("04")
        GetKeyWord(0, "REGISTRAR").AddSource("06")

        ' DATEREGISTERED is a group-0 entry that passes 4, so it shares the date entries of group
        ' 4. Its codes are added as 04, 06, 03.
        KeyWordList.Add(New classKeyWord(0, "DATEREGISTERED", 4, True))
        GetKeyWord(0, "DATEREGISTERED").AddSource("04")
        GetKeyWord(0, "DATEREGISTERED").AddSource("06")
        GetKeyWord(0, "DATEREGISTERED").AddSource("03")

        ' ASSOCLIST[*] and the plain ASSOCLIST below are two separate entries, each looked up by
        ' its exact text. Both pass 3, so both reach the same group-3 entries, and both carry the
        ' codes 02 to 06.
        KeyWordList.Add(New classKeyWord(0, "ASSOCLIST[*]", 3, False))
        GetKeyWord(0, "ASSOCLIST[*]").AddSource("02")
        GetKeyWord(0, "ASSOCLIST[*]").AddSource("03")
        GetKeyWord(0, "ASSOCLIST[*]").AddSource("04")
        GetKeyWord(0, "ASSOCLIST[*]").AddSource("05")
        GetKeyWord(0, "ASSOCLIST[*]").AddSource("06")

        KeyWordList.Add(New classKeyWord(0, "ASSOCLIST", 3, False))
        GetKeyWord(0, "ASSOCLIST").AddSource("02")
        GetKeyWord(0, "ASSOCLIST").AddSource("03")
        GetKeyWord(0, "ASSOCLIST").AddSource("04")
        GetKeyWord(0, "ASSOCLIST").AddSource("05")
        GetKeyWord(0, "ASSOCLIST").AddSource("06")

        ' The group-3 entries pass False, as do both ASSOCLIST entries that lead to them.
        KeyWordList.Add(New classKeyWord(3, "", -1, False))
        KeyWordList.Add(New classKeyWord(3, "COMMACR", -1, False))
        KeyWordList.Add(New classKeyWord(3, "COMMA", -1, False))
        KeyWordList.Add(New classKeyWord(3, "COMMA.AND", -1, False))

        ' MARRIAGETYPE carries only 03.
        KeyWordList.Add(New classKeyWord(0, "MARRIAGETYPE", -1, True))
        GetKeyWord(0, "MARRIAGETYPE").AddSource("03")


        ' ASSOCPERSON passes 1, so it reaches the same group-1 entries as KEYPERSON. It carries
        ' the codes 02 to 06.
        KeyWordList.Add(New classKeyWord(0, "ASSOCPERSON", 1, False))
        GetKeyWord(0, "ASSOCPERSON").AddSource("02")

        GetKeyWord(0, "ASSOCPERSON").AddSource("03")
        GetKeyWord(0, "ASSOCPERSON").AddSource("04")
        GetKeyWord(0, "ASSOCPERSON").AddSource("05")
        GetKeyWord(0, "ASSOCPERSON").AddSource("06")

        ' CELL[*%*] passes 10, and the five group-10 entries follow. Group 10 has no empty-named
        ' entry. The lookup text must match the name exactly, including the bracketed part.
        KeyWordList.Add(New classKeyWord(0, "CELL[*%*]", 10, False))
        GetKeyWord(0, "CELL[*%*]").AddSource("01")


        KeyWordList.Add(New classKeyWord(10, "HEADING.SHORT", -1, False))
        KeyWordList.Add(New classKeyWord(10, "HEADING.LONG", -1, False))
        KeyWordList.Add(New classKeyWord(10, "TYPE", -1, False))
        KeyWordList.Add(New classKeyWord(10, "VALUE", -1, False))
        KeyWordList.Add(New classKeyWord(10, "WIDTH", -1, False))

        ' STEMPLATE[*] passes 8 and gets no codes. Group 8 gathers names that exist elsewhere in
        ' groups 4, 2 and 1, so under this one entry the date, place-width and name-format entries
        ' all sit together in a single group.
        KeyWordList.Add(New classKeyWord(0, "STEMPLATE[*]", 8, False))
        KeyWordList.Add(New classKeyWord(8, "", -1, True))
        KeyWordList.Add(New classKeyWord(8, "DAY", -1, True))
        KeyWordList.Add(New classKeyWord(8, "DAY2", -1, True))
        KeyWordList.Add(New classKeyWord(8, "DAY.ORD", -1, True))
        KeyWordList.Add(New classKeyWord(8, "MONTH.NUM", -1, True))
        KeyWordList.Add(New classKeyWord(8, "MONTH.NUM2", -1, True))
        KeyWordList.Add(New classKeyWord(8, "MONTH.SHORT", -1, True))
        KeyWordList.Add(New classKeyWord(8, "MONTH.SHORT.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(8, "MONTH.FULL", -1, True))
        KeyWordList.Add(New classKeyWord(8, "MONTH.FULL.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(8, "YEAR", -1, True))
        KeyWordList.Add(New classKeyWord(8, "SHORT", -1, True))
        KeyWordList.Add(New classKeyWord(8, "MEDIUM", -1, True))
        KeyWordList.Add(New classKeyWord(8, "FULL", -1, True))
        ' The name-format entries from SN_GN to INIT.PERIODS mirror group 1's. Group 8 has no
        ' SN_ORIGINAL, SN_ORIGINAL.CAPS, ID or CUSTOMID.
        KeyWordList.Add(New classKeyWord(8, "SN_GN", -1, True))
        KeyWordList.Add(New classKeyWord(8, "SN_GN.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(8, "FULL", -1, True))
        KeyWordList.Add(New classKeyWord(8, "FULL.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(8, "SN", -1, True))
        KeyWordList.Add(New classKeyWord(8, "SN.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(8, "GN", -1, True))
        KeyWordList.Add(New classKeyWord(8, "GN.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(8, "GN_INIT", -1, True))
        KeyWordList.Add(New classKeyWord(8, "GN_INIT.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(8, "GN_INIT.PERIODS", -1, True))
        KeyWordList.Add(New classKeyWord(8, "GN_INIT.CAPSPERIODS", -1, True))
        KeyWordList.Add(New classKeyWord(8, "INIT", -1, True))
        KeyWordList.Add(New classKeyWord(8, "INIT.PERIODS", -1, True))


        ' CENSUSGRID carries 01 only.
        KeyWordList.Add(New classKeyWord(0, "CENSUSGRID", -1, False))
        GetKeyWord(0, "CENSUSGRID").AddSource("01")

        ' SOURCETYPE, SOURCESUBTYPE and IMAGEINFO get no codes.
        KeyWordList.Add(New classKeyWord(0, "SOURCETYPE", -1, True))
        KeyWordList.Add(New classKeyWord(0, "SOURCESUBTYPE", -1, True))

        KeyWordList.Add(New classKeyWord(0, "IMAGEINFO", -1, True))

        ' SYSTEM passes 6, and group 6's DATE passes 9, so those date entries sit two levels below
        ' group 0. DATE in group 6 is a different entry from the group-0 DATE, which leads to
        ' group 4.
        KeyWordList.Add(New classKeyWord(0, "SYSTEM", 6, False))
        KeyWordList.Add(New classKeyWord(6, "VERSION", -1, False))
        KeyWordList.Add(New classKeyWord(6, "DATE", 9, False))
        ' Group 9 repeats group 4's entries from the empty name through YEAR. It adds
        ' GEDCOMFORMAT, which no other group has.
        KeyWordList.Add(New classKeyWord(9, "", -1, True))
        KeyWordList.Add(New classKeyWord(9, "DAY", -1, True))
        KeyWordList.Add(New classKeyWord(9, "DAY2", -1, True))
        KeyWordList.Add(New classKeyWord(9, "DAY.ORD", -1, True))
        KeyWordList.Add(New classKeyWord(9, "MONTH.NUM", -1, True))
        KeyWordList.Add(New classKeyWord(9, "MONTH.NUM2", -1, True))
        KeyWordList.Add(New classKeyWord(9, "MONTH.SHORT", -1, True))
        KeyWordList.Add(New classKeyWord(9, "MONTH.SHORT.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(9, "MONTH.FULL", -1, True))
        KeyWordList.Add(New classKeyWord(9, "MONTH.FULL.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(9, "YEAR", -1, True))
        KeyWordList.Add(New classKeyWord(9, "GEDCOMFORMAT", -1, True))
        ' TRANSCRIBER and EXTENDEDBIRTHSUPPORT come after the group-9 entries but still belong to
        ' group 6. An entry's group comes from its first argument, not from where it sits in this
        ' method.
        KeyWordList.Add(New classKeyWord(6, "TRANSCRIBER", -1, False))
        KeyWordList.Add(New classKeyWord(6, "EXTENDEDBIRTHSUPPORT", -1, False))

        ' REPOSITORY passes 7, and the seven group-7 entries follow without an empty-named one.
        ' Group 7's ID and CUSTOMID are separate from the group-1 entries of the same names.
        KeyWordList.Add(New classKeyWord(0, "REPOSITORY", 7, False))
        KeyWordList.Add(New classKeyWord(7, "NAME", -1, False))
        KeyWordList.Add(New classKeyWord(7, "ADDRESS", -1, False))
        KeyWordList.Add(New classKeyWord(7, "TELEPHONE", -1, False))
        KeyWordList.Add(New classKeyWord(7, "EMAIL", -1, False))
        KeyWordList.Add(New classKeyWord(7, "WEBSITE", -1, False))
        KeyWordList.Add(New classKeyWord(7, "ID", -1, False))
        KeyWordList.Add(New classKeyWord(7, "CUSTOMID", -1, False))

        'personal keywords

        KeyWordList.Add(New classKeyWord(1, "", -1, True))
        ' In every other sub-group no entry receives codes, but many group-1 entries do. The first
        ' are JUSTNAME, with 04 and 06, and INDEX, with 01, 08 and 07.
        KeyWordList.Add(New classKeyWord(1, "JUSTNAME", -1, False))
        GetKeyWord(1, "JUSTNAME").AddSource("04")
        GetKeyWord(1, "JUSTNAME").AddSource("06")
        KeyWordList.Add(New classKeyWord(1, "INDEX", -1, False))
        GetKeyWord(1, "INDEX").AddSource("01")
        GetKeyWord(1, "INDEX").AddSource("08")
        GetKeyWord(1, "INDEX").AddSource("07")

        ' The name formats from SN_GN to CUSTOMID get no codes.
        KeyWordList.Add(New classKeyWord(1, "SN_GN", -1, True))
        KeyWordList.Add(New classKeyWord(1, "SN_GN.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(1, "FULL", -1, True))
        KeyWordList.Add(New classKeyWord(1, "FULL.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(1, "SN", -1, True))
        KeyWordList.Add(New classKeyWord(1, "SN.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(1, "SN_ORIGINAL", -1, True))
        KeyWordList.Add(New classKeyWord(1, "SN_ORIGINAL.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(1, "GN", -1, True))
        KeyWordList.Add(New classKeyWord(1, "GN.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(1, "GN_INIT", -1, True))
        KeyWordList.Add(New classKeyWord(1, "GN_INIT.CAPS", -1, True))
        KeyWordList.Add(New classKeyWord(1, "GN_INIT.PERIODS", -1, True))
        KeyWordList.Add(New classKeyWord(1, "GN_INIT.CAPSPERIODS", -1, True))
        KeyWordList.Add(New classKeyWord(1, "INIT", -1, True))
        KeyWordList.Add(New classKeyWord(1, "INIT.PERIODS", -1, True))
        KeyWordList.Add(New classKeyWord(1, "ID", -1, True))
        KeyWordList.Add(New classKeyWord(1, "CUSTOMID", -1, True))

        ' GENDER, a group-1 entry, passes 5, so the group-5 entries that follow are reached only
        ' through GENDER and never directly from group 0.
        KeyWordList.Add(New classKeyWord(1, "GENDER", 5, False))
        KeyWordList.Add(New classKeyWord(5, "", -1, False))
        KeyWordList.Add(New classKeyWord(5, "HISHER", -1, False))
        KeyWordList.Add(New classKeyWord(5, "FATHERMOTHER", -1, False))
        KeyWordList.Add(New classKeyWord(5, "SONDAUGHTER", -1, False))
        KeyWordList.Add(New classKeyWord(5, "BOYGIRL", -1, False))
        KeyWordList.Add(New classKeyWord(5, "HUSBANDWIFE", -1, False))
        KeyWordList.Add(New classKeyWord(5, "WIDOWERWIDOW", -1, False))

        ' OCCUPATION carries seven codes, 02 to 06 then 08 and 07, and has no 01.
        KeyWordList.Add(New classKeyWord(1, "OCCUPATION", -1, False))
        GetKeyWord(1, "OCCUPATION").AddSource("02")
        GetKeyWord(1, "OCCUPATION").AddSource("03")
        GetKeyWord(1, "OCCUPATION").AddSource("04")
        GetKeyWord(1, "OCCUPATION").AddSource("05")
        GetKeyWord(1, "OCCUPATION").AddSource("06")
        GetKeyWord(1, "OCCUPATION").AddSource("08")
        GetKeyWord(1, "OCCUPATION").AddSource("07")


        'UPD 16.10.2011
        KeyWordList.Add(New classKeyWord(1, "AGE.SHORT", -1, False))
        ' AGE.SHORT and AGE.LONG each carry all eight codes from 01 to 08, with 08 added before
        ' 07. No other entry here has all eight.
        GetKeyWord(1, "AGE.SHORT").AddSource("01")
        GetKeyWord(1, "AGE.SHORT").AddSource("02")
        GetKeyWord(1, "AGE.SHORT").AddSource("03")
        GetKeyWord(1, "AGE.SHORT").AddSource("04")
        GetKeyWord(1, "AGE.SHORT").AddSource("05")
        GetKeyWord(1, "AGE.SHORT").AddSource("06")
        GetKeyWord(1, "AGE.SHORT").AddSource("08")
        GetKeyWord(1, "AGE.SHORT").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "AGE.LONG", -1, False))
        GetKeyWord(1, "AGE.LONG").AddSource("01")
        GetKeyWord(1, "AGE.LONG").AddSource("02")
        GetKeyWord(1, "AGE.LONG").AddSource("03")
        GetKeyWord(1, "AGE.LONG").AddSource("04")
        GetKeyWord(1, "AGE.LONG").AddSource("05")
        GetKeyWord(1, "AGE.LONG").AddSource("06")
        GetKeyWord(1, "AGE.LONG").AddSource("08")
        GetKeyWord(1, "AGE.LONG").AddSource("07")

        ' RELATION carries only 01.
        KeyWordList.Add(New classKeyWord(1, "RELATION", -1, False))
        GetKeyWord(1, "RELATION").AddSource("01")

        ' BIRTHDATE passes 4, so a person's birth date shares the group-4 entries used by the
        ' top-level DATE. It carries 02 to 06 and 08.
        KeyWordList.Add(New classKeyWord(1, "BIRTHDATE", 4, False))
        GetKeyWord(1, "BIRTHDATE").AddSource("02")
        GetKeyWord(1, "BIRTHDATE").AddSource("03")
        GetKeyWord(1, "BIRTHDATE").AddSource("04")
        GetKeyWord(1, "BIRTHDATE").AddSource("05")
        GetKeyWord(1, "BIRTHDATE").AddSource("06")
        GetKeyWord(1, "BIRTHDATE").AddSource("08")

        ' BIRTHPLACE.PLACE and BIRTHPLACE.ADDRESS both pass 2 and carry the same six codes as
        ' BIRTHDATE.
        KeyWordList.Add(New classKeyWord(1, "BIRTHPLACE.PLACE", 2, False))
        GetKeyWord(1, "BIRTHPLACE.PLACE").AddSource("02")
        GetKeyWord(1, "BIRTHPLACE.PLACE").AddSource("03")
        GetKeyWord(1, "BIRTHPLACE.PLACE").AddSource("04")
        GetKeyWord(1, "BIRTHPLACE.PLACE").AddSource("05")
        GetKeyWord(1, "BIRTHPLACE.PLACE").AddSource("06")
        GetKeyWord(1, "BIRTHPLACE.PLACE").AddSource("08")

        KeyWordList.Add(New classKeyWord(1, "BIRTHPLACE.ADDRESS", 2, False))
        GetKeyWord(1, "BIRTHPLACE.ADDRESS").AddSource("02")
        GetKeyWord(1, "BIRTHPLACE.ADDRESS").AddSource("03")
        GetKeyWord(1, "BIRTHPLACE.ADDRESS").AddSource("04")
        GetKeyWord(1, "BIRTHPLACE.ADDRESS").AddSource("05")
        GetKeyWord(1, "BIRTHPLACE.ADDRESS").AddSource("06")
        GetKeyWord(1, "BIRTHPLACE.ADDRESS").AddSource("08")

        ' DEATHDATE, DEATHPLACE.PLACE and DEATHPLACE.ADDRESS each carry 05, 08 and 07.
        KeyWordList.Add(New classKeyWord(1, "DEATHDATE", 4, True))
        GetKeyWord(1, "DEATHDATE").AddSource("05")
        GetKeyWord(1, "DEATHDATE").AddSource("08")
        GetKeyWord(1, "DEATHDATE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "DEATHPLACE.PLACE", 2, False))
        GetKeyWord(1, "DEATHPLACE.PLACE").AddSource("05")
        GetKeyWord(1, "DEATHPLACE.PLACE").AddSource("08")
        GetKeyWord(1, "DEATHPLACE.PLACE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "DEATHPLACE.ADDRESS", 2, False))
        GetKeyWord(1, "DEATHPLACE.ADDRESS").AddSource("05")
        GetKeyWord(1, "DEATHPLACE.ADDRESS").AddSource("08")
        GetKeyWord(1, "DEATHPLACE.ADDRESS").AddSource("07")

        ' BURIALDATE, the two BURIALPLACE entries and BURIALCREMATION carry 08 only.
        KeyWordList.Add(New classKeyWord(1, "BURIALDATE", 4, True))
        GetKeyWord(1, "BURIALDATE").AddSource("08")

        KeyWordList.Add(New classKeyWord(1, "BURIALPLACE.PLACE", 2, False))
        GetKeyWord(1, "BURIALPLACE.PLACE").AddSource("08")

        KeyWordList.Add(New classKeyWord(1, "BURIALPLACE.ADDRESS", 2, False))
        GetKeyWord(1, "BURIALPLACE.ADDRESS").AddSource("08")

        ' Each WILL and PROBATE entry from here to PROBATEPLACE.ADDRESS carries 07 only. The date
        ' entries pass 4 and the place entries pass 2.
        KeyWordList.Add(New classKeyWord(1, "WILLDATE", 4, False))
        GetKeyWord(1, "WILLDATE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "PROBATEDATE", 4, False))
        GetKeyWord(1, "PROBATEDATE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "WILLROLE", -1, False))
        GetKeyWord(1, "WILLROLE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "PROBATEROLE", -1, False))
        GetKeyWord(1, "PROBATEROLE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "WILLNOTE", -1, False))
        GetKeyWord(1, "WILLNOTE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "PROBATENOTE", -1, False))
        GetKeyWord(1, "PROBATENOTE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "POSSESSIONNOTE", -1, False))
        GetKeyWord(1, "POSSESSIONNOTE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "VALUENOTE", -1, False))
        GetKeyWord(1, "VALUENOTE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "WILLPLACE.PLACE", 2, False))
        GetKeyWord(1, "WILLPLACE.PLACE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "WILLPLACE.ADDRESS", 2, False))
        GetKeyWord(1, "WILLPLACE.ADDRESS").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "PROBATEPLACE.PLACE", 2, False))
        GetKeyWord(1, "PROBATEPLACE.PLACE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "PROBATEPLACE.ADDRESS", 2, False))
        GetKeyWord(1, "PROBATEPLACE.ADDRESS").AddSource("07")


        ' MARRIAGEDATE, MARRIAGEPLACE and MARRIAGEADDRESS are added with group 0 even though they
        ' sit among group-1 entries, so they are looked up with GetKeyWord(0, ...). Each carries
        ' 06 only.
        KeyWordList.Add(New classKeyWord(0, "MARRIAGEDATE", 4, False))
        GetKeyWord(0, "MARRIAGEDATE").AddSource("06")

        KeyWordList.Add(New classKeyWord(0, "MARRIAGEPLACE", 2, False))
        GetKeyWord(0, "MARRIAGEPLACE").AddSource("06")

        KeyWordList.Add(New classKeyWord(0, "MARRIAGEADDRESS", 2, False))
        GetKeyWord(0, "MARRIAGEADDRESS").AddSource("06")

        ' RESIDENCE.PLACE and RESIDENCE.ADDRESS pass 2 and carry seven codes, 02 to 06 then 08 and
        ' 07.
        KeyWordList.Add(New classKeyWord(1, "RESIDENCE.PLACE", 2, False))
        GetKeyWord(1, "RESIDENCE.PLACE").AddSource("02")
        GetKeyWord(1, "RESIDENCE.PLACE").AddSource("03")
        GetKeyWord(1, "RESIDENCE.PLACE").AddSource("04")
        GetKeyWord(1, "RESIDENCE.PLACE").AddSource("05")
        GetKeyWord(1, "RESIDENCE.PLACE").AddSource("06")
        GetKeyWord(1, "RESIDENCE.PLACE").AddSource("08")
        GetKeyWord(1, "RESIDENCE.PLACE").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "RESIDENCE.ADDRESS", 2, False))
        GetKeyWord(1, "RESIDENCE.ADDRESS").AddSource("02")
        GetKeyWord(1, "RESIDENCE.ADDRESS").AddSource("03")
        GetKeyWord(1, "RESIDENCE.ADDRESS").AddSource("04")
        GetKeyWord(1, "RESIDENCE.ADDRESS").AddSource("05")
        GetKeyWord(1, "RESIDENCE.ADDRESS").AddSource("06")
        GetKeyWord(1, "RESIDENCE.ADDRESS").AddSource("08")
        GetKeyWord(1, "RESIDENCE.ADDRESS").AddSource("07")

        ' MARITALSTATUS and RELIGION carry the same three codes, 03, 04 and 05.
        KeyWordList.Add(New classKeyWord(1, "MARITALSTATUS", -1, False))
        GetKeyWord(1, "MARITALSTATUS").AddSource("03")
        GetKeyWord(1, "MARITALSTATUS").AddSource("04")
        GetKeyWord(1, "MARITALSTATUS").AddSource("05")

        KeyWordList.Add(New classKeyWord(1, "RELIGION", -1, False))
        GetKeyWord(1, "RELIGION").AddSource("03")
        GetKeyWord(1, "RELIGION").AddSource("04")
        GetKeyWord(1, "RELIGION").AddSource("05")

        ' DECEASED adds 03 first, then 02, 04, 05 and 06.
        KeyWordList.Add(New classKeyWord(1, "DECEASED", -1, False))
        GetKeyWord(1, "DECEASED").AddSource("03")
        GetKeyWord(1, "DECEASED").AddSource("02")
        GetKeyWord(1, "DECEASED").AddSource("04")
        GetKeyWord(1, "DECEASED").AddSource("05")
        GetKeyWord(1, "DECEASED").AddSource("06")

        ' CAUSEOFDEATH carries 05, 04, 08 and 07. CAUSECERTIFIED below carries only the first two.
        KeyWordList.Add(New classKeyWord(1, "CAUSEOFDEATH", -1, True))
        GetKeyWord(1, "CAUSEOFDEATH").AddSource("05")
        GetKeyWord(1, "CAUSEOFDEATH").AddSource("04")
        GetKeyWord(1, "CAUSEOFDEATH").AddSource("08")
        GetKeyWord(1, "CAUSEOFDEATH").AddSource("07")

        KeyWordList.Add(New classKeyWord(1, "CAUSECERTIFIED", -1, False))
        GetKeyWord(1, "CAUSECERTIFIED").AddSource("05")
        GetKeyWord(1, "CAUSECERTIFIED").AddSource("04")

        KeyWordList.Add(New classKeyWord(1, "DESCRIPTION", -1, False))
        GetKeyWord(1, "DESCRIPTION").AddSource("04")
        GetKeyWord(1, "DESCRIPTION").AddSource("06")

        ' INFORMATION carries only 04, and IDENTITY below carries only 06.
        KeyWordList.Add(New classKeyWord(1, "INFORMATION", -1, False))
        GetKeyWord(1, "INFORMATION").AddSource("04")

        KeyWordList.Add(New classKeyWord(1, "IDENTITY", -1, False))
        GetKeyWord(1, "IDENTITY").AddSource("06")

        KeyWordList.Add(New classKeyWord(1, "BURIALCREMATION", -1, True))
        GetKeyWord(1, "BURIALCREMATION").AddSource("08")

        ' RTF format removal keywords
        KeyWordList.Add(New classKeyWord(0, "RTF-TITLE", -1, False))
        ' The RTF entries are all group 0 with -1, False and no codes. TITLE, HEAD and NORMAL each
        ' come in a plain form and a .OFF form, and WIDTH runs from 1 to 10.
        KeyWordList.Add(New classKeyWord(0, "RTF-TITLE.OFF", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-HEAD", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-HEAD.OFF", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-NORMAL", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-NORMAL.OFF", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-WIDTH1", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-WIDTH2", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-WIDTH3", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-WIDTH4", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-WIDTH5", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-WIDTH6", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-WIDTH7", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-WIDTH8", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-WIDTH9", -1, False))
        KeyWordList.Add(New classKeyWord(0, "RTF-WIDTH10", -1, False))

    End Sub

End Class
