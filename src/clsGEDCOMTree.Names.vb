' Formats an individual's GEDCOM name string, where the surname sits between the first two "/"
' characters, and walks family links to list relatives. Each name function gets its raw string
' from GetNameGedcomFormat or a supplied name, finds the two slashes with 1-based InStr, and
' slices out forenames, surname and suffix. The married-name variants swap in a spouse's surname
' found through GetIndividualsMarriages. The relationship functions find the individual's node
' with FindNodeByID, step through repeated FAMS, FAMC, HUSB, WIFE or CHIL children with
' FindKeywordUnderNodeAtOneLevelBelow and FindKeywordAfterNodeAtSameLevel, and turn pointer values
' into IDs with GetTopLevelID. Siblings, uncles and aunts, nephews and nieces, and cousins are
' built by combining the parent, child and spouse lookups.
Option Strict Off
Option Explicit On



Imports DesktopBridge

Partial Public Class clsGEDCOMTree
    Implements IEnumerable, IDisposable

#Region "Individuals"

    ''' <summary>
    ''' Returns the date of the first BIRT fact that is not rejected, but a non-rejected preferred
    ''' fact replaces it and ends the search. For example, facts (not preferred, "1900") then
    ''' (preferred, "1901") give "1901". The result is "" when there are no usable facts.
    ''' </summary>
    Private Function GetBirthDateGedcomFormat(ByVal ID As Long) As String
        Dim b As String = ""
        Dim FactList As List(Of Factstruc) = GetFactsForIndividual(ID, "BIRT")
        If FactList.Count > 0 Then
            For Each f As Factstruc In FactList
                ' While b is still "", each non-rejected fact is taken, so a leading fact with an
                ' empty date does not block a later one.
                If f.Rejected = False And (b = "" Or f.Preferred = True) Then
                    b = f.FactDate
                    If f.Preferred Then
                        Exit For
                    End If
                End If
            Next
        End If
        Return b
    End Function
    ''' <summary>
    ''' Walks the marriages from last to first and takes the surname of the first spouse whose ID is
    ''' known. That surname then replaces the one between the slashes in the individual's GEDCOM
    ''' name. If no such spouse exists, or the spouse has no surname, the GEDCOM name is returned
    ''' unchanged.
    ''' </summary>
    Public Function GetLastMarriedName(ByVal ID As Long) As String
        Dim b As String = ""
        ' FullName is an Object holding a String, and under Option Strict Off it is converted
        ' implicitly when passed to ReplaceSurname and returned.
        Dim FullName As Object = GetNameGedcomFormat(ID)
        Dim Marriages As List(Of StrucMarriageInfo) = GetIndividualsMarriages(ID)
        If Marriages.Count > 0 Then
            For a As Integer = Marriages.Count - 1 To 0 Step -1
                If Marriages.Item(a).IndividualID <> -1 Then
                    b = NameSurname(Marriages.Item(a).IndividualID, False)
                    Exit For
                End If
            Next
        End If
        If b <> "" Then
            FullName = ReplaceSurname(FullName, b)
        End If
        Return FullName
    End Function
    ''' <summary>
    ''' Keeps everything up to and including the first slash, inserts NewSurname, then resumes at
    ''' the second slash. InStr is 1-based and Substring is 0-based, so for "John /Smith/ Jr"
    ''' startslash=6 and s2=12, which gives "John /" &amp; "Brown" &amp; "/ Jr". The input is
    ''' returned unchanged when it has fewer than two slashes or ends with its only slash.
    ''' </summary>
    Private Function ReplaceSurname(ByVal OriginalName As String, ByVal NewSurname As String) As String
        Dim b As String = OriginalName
        Dim startslash As Integer = InStr(OriginalName, "/")
        If startslash > 0 And OriginalName.Length > startslash Then
            Dim s2 As Integer = InStr(startslash + 1, OriginalName, "/")
            If s2 > 0 Then
                b = OriginalName.Substring(0, startslash) & NewSurname & OriginalName.Substring(s2 - 1)
            End If
        End If
        Return b
    End Function
    ''' <summary>
    ''' Produces "Surname, Forenames Suffix". A valid ID (greater than -1) always uses the stored
    ''' name, and SuppliedName is read only when ID is -1 or less. For "John /Smith/ Jr" the steps
    ''' build "Smith", then "Smith, John", then "Smith, John Jr". A string without two slashes ends
    ''' up as "&lt;No Name&gt;".
    ''' </summary>
    Function NameSurnameForenames(ByVal ID As Long, ByVal Optional UppercaseSurname As Boolean = False, ByVal Optional commaspace As Boolean = True, ByVal Optional SuppliedName As String = "") As String
        Dim b As String
        If ID > -1 Then
            b = GetNameGedcomFormat(ID)
        Else
            b = SuppliedName
        End If
        Dim c As String = ""
        Dim d As Integer
        Dim idx As Integer = InStr(b, "/")
        If idx > 0 And Len(b) > idx Then
            d = InStr(idx + 1, b, "/")
            If d > 0 Then
                ' The length (d - idx) - 1 takes exactly the characters strictly between the two
                ' slashes.
                c = Mid(b, idx + 1, (d - idx) - 1)
                If UppercaseSurname Then
                    c = c.ToUpper
                End If
                ' idx > 1 means there is text before the first slash, so there are forenames to
                ' append after the comma.
                If idx > 1 Then
                    c = c & ", " & Trim(Left(b, idx - 1))
                End If
                ' Anything after the second slash, such as a suffix, is appended after a space.
                If Len(b) > d Then
                    c = c & " " & Trim(Right(b, Len(b) - d))
                End If
            End If
        End If
        c = c.Trim
        If c.Trim = "" Then
            c = "<No Name>"
        ElseIf commaspace = False AndAlso c.StartsWith(",") Then
            c = c.TrimStart(",")
            c = c.Trim
            If c = "" Then
                c = "<No Name>"
            End If
        End If
        Return c
    End Function
    ''' <summary>
    ''' Produces "Forenames Surname Suffix", optionally with the surname in upper case. Unlike
    ''' NameSurnameForenames, a non-empty SuppliedName is used even when ID is valid. For "John
    ''' /Smith/ Jr" the result is "John Smith Jr".
    ''' </summary>
    Function NameForenamesSurname(ByVal ID As Long, ByVal Optional UppercaseSurname As Boolean = False, ByVal Optional SuppliedName As String = "") As String
        Dim b As String
        If ID > -1 And SuppliedName = "" Then
            b = GetNameGedcomFormat(ID)
        Else
            b = SuppliedName
        End If
        Dim c As String = ""
        Dim d As Integer
        Dim Idx As Integer = InStr(b, "/")
        If Idx > 0 And Len(b) > Idx Then
            d = InStr(Idx + 1, b, "/")
            If d > 0 Then
                If Idx > 1 Then
                    c = Trim(Left(b, Idx - 1))
                End If
                If UppercaseSurname Then
                    c = c & " " & UCase(Mid(b, Idx + 1, (d - Idx) - 1))
                Else
                    c = c & " " & Mid(b, Idx + 1, (d - Idx) - 1)
                End If
                If Len(b) > d Then
                    c = c & " " & Trim(Right(b, Len(b) - d))
                End If
                ' Trimming removes the leading space that remains when there are no forenames, so
                ' "/Smith/" gives "Smith".
                c = c.Trim
            End If
        End If
        If c.Trim = "" Then
            c = "<No Name>"
        End If
        Return c
    End Function
    ''' <summary>
    ''' Builds the Forenames Surname form of every GEDCOM name of the individual, without
    ''' duplicates. For a female individual, when IncludedMarriedNames is set, each name is also
    ''' repeated with each known spouse's surname, latest marriage first. "&lt;No Name&gt;" is added
    ''' only when at least one name could not be parsed and nothing else was produced.
    ''' </summary>
    Public Function GetAllNameForenamesSurname(ByVal ID As Long, ByVal UppercaseSurname As Boolean, ByVal IncludedMarriedNames As Boolean) As List(Of String)
        Dim b As New List(Of String)
        Dim NoNameFound As Boolean = False
        Dim AllNamesGedcom As List(Of String) = GetAllNamesGedcomFormat(ID)
        Dim AllMarriedNames As New List(Of String)
        ' Married variants are produced only when GetIndividualGender returns exactly "F".
        If GetIndividualGender(ID) = "F" And IncludedMarriedNames Then
            Dim Marriages As List(Of StrucMarriageInfo) = GetIndividualsMarriages(ID)
            If Marriages.Count > 0 Then
                For a As Integer = Marriages.Count - 1 To 0 Step -1
                    If Marriages.Item(a).IndividualID <> -1 Then
                        Dim MarriedNameSurname As String = NameSurname(Marriages.Item(a).IndividualID, False)
                        ' A spouse whose name has no slashed surname gives "" and adds no variant.
                        If MarriedNameSurname <> "" Then
                            AllMarriedNames.Add(MarriedNameSurname)
                        End If
                    End If
                Next
            End If
        End If

        For Each s As String In AllNamesGedcom
            Dim s1 As String = ""
            Dim idx As Integer = InStr(s, "/")
            If idx > 0 And Len(s) > idx Then
                Dim s2 As Integer = InStr(idx + 1, s, "/")
                If s2 > 0 Then
                    If idx > 1 Then
                        s1 = Trim(Left(s, idx - 1))
                    End If
                    If UppercaseSurname Then
                        s1 = s1 & " " & UCase(Mid(s, idx + 1, (s2 - idx) - 1))
                    Else
                        s1 = s1 & " " & Mid(s, idx + 1, (s2 - idx) - 1)
                    End If
                    If Len(s) > s2 Then
                        s1 = s1 & " " & Trim(Right(s, Len(s) - s2))
                    End If
                    s1 = s1.Trim
                End If
            End If
            If s1.Trim = "" Then
                NoNameFound = True
            Else
                If b.Contains(s1) = False Then
                    b.Add(s1)
                End If
                For Each s5 As String In AllMarriedNames
                    ' The surname is swapped in the raw GEDCOM string first. The result is then
                    ' formatted through NameForenamesSurname with ID -1, so that the supplied
                    ' string is used rather than the stored name.
                    Dim s3 As String = ReplaceSurname(s, s5)
                    Dim s4 As String = NameForenamesSurname(-1, UppercaseSurname, s3)
                    ' Contains stops a spouse surname equal to the birth surname, or repeated
                    ' across marriages, from adding a duplicate.
                    If s4.Trim <> "" AndAlso b.Contains(s4) = False Then
                        b.Add(s4)
                    End If
                Next
            End If
        Next
        If b.Count = 0 And NoNameFound Then
            b.Add("<No Name>")
        End If
        ' Entry 0, the form of the first GEDCOM name, stays in first place, and only the entries
        ' after it are sorted case-insensitively. With two entries nothing needs sorting.
        If b.Count > 2 Then
            b.Sort(1, b.Count - 1, StringComparer.CurrentCultureIgnoreCase)
        End If
        Return b
    End Function
    ''' <summary>
    ''' Returns the text between the first two slashes, optionally in upper case. The result is ""
    ''' when there is no slash, when the only slash is the last character, or when a single slash
    ''' has text after it but no closing slash.
    ''' </summary>
    Function NameSurname(ByVal ID As Long, ByVal Optional UppercaseSurname As Boolean = False, ByVal Optional SuppliedName As String = "") As String
        Dim b As String
        If ID > -1 Then
            b = GetNameGedcomFormat(ID)
        Else
            b = SuppliedName
        End If
        Dim SurnameBegin As Integer = InStr(b, "/")
        If SurnameBegin > 0 And Len(b) > SurnameBegin Then
            Dim SurnameEnd As Integer = InStr(SurnameBegin + 1, b, "/")
            Dim ReturnValue As String = ""
            If SurnameEnd > 0 Then
                ReturnValue = Mid(b, SurnameBegin + 1, (SurnameEnd - SurnameBegin) - 1)
            End If
            If UppercaseSurname Then
                ReturnValue = ReturnValue.ToUpper
            End If
            Return ReturnValue
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Returns the trimmed text before the first slash, but only when a second slash follows.
    ''' FirstNameOnly keeps the part before the first space, and OtherNamesOnly keeps the part after
    ''' it, or "" for a single word. FirstNameOnly wins when both are set. For example, "John Paul
    ''' /Smith/" gives "John" or "Paul".
    ''' </summary>
    Function NameForenames(ByVal ID As Long, ByVal Optional UppercaseForenames As Boolean = False, ByVal Optional FirstNameOnly As Boolean = False, ByVal Optional OtherNamesOnly As Boolean = False, ByVal Optional SuppliedName As String = "") As String
        Dim FullName As String
        If ID > -1 Then
            FullName = GetNameGedcomFormat(ID)
        Else
            FullName = SuppliedName
        End If
        Dim Pos As Integer
        Dim strFirstnames As String = ""
        Pos = InStr(FullName, "/")
        If Pos > 0 And Len(FullName) > Pos AndAlso InStr(Pos + 1, FullName, "/") > 0 Then
            If Pos > 1 Then
                strFirstnames = Trim(Left(FullName, Pos - 1))
            End If
        End If
        If strFirstnames = "" Then
            strFirstnames = ""
        End If
        If UppercaseForenames Then
            strFirstnames = strFirstnames.ToUpper
        End If
        If FirstNameOnly = True And strFirstnames.Trim.Length > 0 Then
            Dim Pos1 As Integer = strFirstnames.Trim.IndexOf(" ")
            If Pos1 >= 0 Then
                strFirstnames = strFirstnames.Trim.Substring(0, Pos1)
            End If
        ElseIf OtherNamesOnly = True And strFirstnames.Trim.Length > 0 Then
            Dim Pos1 As Integer = strFirstnames.Trim.IndexOf(" ")
            If Pos1 >= 0 Then
                strFirstnames = strFirstnames.Trim.Substring(Pos1 + 1)
            Else
                strFirstnames = ""
            End If
        End If
        Return strFirstnames
    End Function
    ''' <summary>
    ''' Upper-cases the forenames, or only the other names, and joins the first letter of each word
    ''' with spaces. Each letter is followed by a period when Periods is set, so "John paul" gives
    ''' "J P" or "J. P.".
    ''' </summary>
    Function NameInitials(ByVal ID As Long, ByVal Optional Periods As Boolean = False, ByVal Optional OtherNamesOnly As Boolean = False, ByVal Optional SuppliedName As String = "") As String
        Dim strFirstnames = NameForenames(ID, True, False, OtherNamesOnly, SuppliedName)
        Dim s As String = ""

        ' Runs of spaces are collapsed first so that Split yields no empty word, which would make
        ' Substring(0, 1) throw.
        While strFirstnames.Contains("  ")
            strFirstnames = strFirstnames.Replace("  ", " ")
        End While

        If strFirstnames <> "" Then
            For Each s2 As String In strFirstnames.Split
                If s <> "" Then
                    s = s & " "
                End If
                s = s & s2.Substring(0, 1)
                If Periods Then
                    s = s & "."
                End If
            Next
        End If
        Return (s)
    End Function
    ''' <summary>
    ''' Gives the wife's forenames with the husband's surname. Trim removes the leading space when
    ''' she has no forenames.
    ''' </summary>
    Function MarriedNameForenamesSurname(ByVal WifeID As Long, ByVal HusbandID As Long) As String
        Return (NameForenames(WifeID, False, False, False) & " " & NameSurname(HusbandID, False)).Trim
    End Function
    Function MarriedNameSurnameForenames(ByVal WifeID As Long, ByVal HusbandID As Long) As String
        ' The Trim, then Trim(","c), then Trim sequence tidies missing parts: an empty surname
        ' turns ", John" into "John", and empty forenames turn "Smith, " into "Smith".
        Return (NameSurname(HusbandID, False) & ", " & NameForenames(WifeID, False, False, False)).Trim.Trim(","c).Trim
    End Function
    ''' <summary>
    ''' Appends an identifier to the Forenames SURNAME form, with the surname always in upper case.
    ''' The identifier is " &lt;custom&gt;" when OptCustomID is set and GetCustomID returns a value,
    ''' and " [ID]" otherwise. For ID 42 without a custom ID the result is "John SMITH [42]".
    ''' </summary>
    Function NameForenamesSurnameID(ByVal ID As Long, ByVal OptCustomID As Boolean, ByVal Optional SuppliedName As String = "") As String
        Dim s As String = ""
        If OptCustomID Then
            s = GetCustomID(ID)
            If s = "" Then
                s = " [" & ID.ToString.Trim & "]"
            Else
                s = " <" & s & ">"
            End If
        Else
            s = " [" & ID.ToString.Trim & "]"
        End If
        Dim b As String = NameForenamesSurname(ID, True, SuppliedName)

        Return (b & s)
    End Function

    ''' <summary>
    ''' For each FAMS link of the individual, lists every CHIL of that family, tagged with the
    ''' family ID and typed fiChild. Entries come out in family order, then child order. A child is
    ''' listed once per family, so the result is empty when the ID is not found or the individual
    ''' has no FAMS link.
    ''' </summary>
    Function GetIndividualsChildren(ByVal ID As Long) As List(Of IndividualIDAndFamilyIDStruc)
        Dim Individual As clsGEDCOMNode = FindNodeByID(ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
        Dim Childrn As New List(Of IndividualIDAndFamilyIDStruc)
        Dim Idvnce As IndividualIDAndFamilyIDStruc
        Idvnce.IndividualType = enumFamilyIndividualType.fiChild
        If Not Individual Is Nothing Then
            Dim FAMSNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(Individual, "FAMS", False)
            While Not FAMSNode Is Nothing
                ' The same Idvnce variable is reused for every entry; only FamilyID and
                ' IndividualID are reassigned before each Add.
                Idvnce.FamilyID = GetTopLevelID(FAMSNode.value)
                Dim FamilyNode As clsGEDCOMNode = FindNodeByID(Idvnce.FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily)
                Dim Childrnitm As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(FamilyNode, "CHIL", False)
                While Not Childrnitm Is Nothing
                    Idvnce.IndividualID = GetTopLevelID(Childrnitm.value)
                    Childrn.Add(Idvnce)
                    Childrnitm = FindKeywordAfterNodeAtSameLevel(Childrnitm, "CHIL")
                End While
                FAMSNode = FindKeywordAfterNodeAtSameLevel(FAMSNode, "FAMS")
            End While
        End If
        Return Childrn
    End Function
    ''' <summary>
    ''' For each FAMS family, lists every HUSB and WIFE other than the individual, typed fiHusband
    ''' or fiWife. A family with no other partner still adds one entry whose IndividualID is -1.
    ''' Callers therefore skip -1 when they need real people.
    ''' </summary>
    Function GetIndividualsSpouses(ByVal ID As Long) As List(Of IndividualIDAndFamilyIDStruc)
        Dim SeedNode As clsGEDCOMNode = FindNodeByID(ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
        Dim IDandFamList As New List(Of IndividualIDAndFamilyIDStruc)
        Dim spouses As IndividualIDAndFamilyIDStruc
        If Not SeedNode Is Nothing Then
            Dim FAMSNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(SeedNode, "FAMS", False)
            While Not FAMSNode Is Nothing
                Dim FamilyID As Long = GetTopLevelID(FAMSNode.value)
                spouses.FamilyID = FamilyID

                Dim PNode As clsGEDCOMNode
                Dim PID As Long
                Dim Married As Boolean = False

                ' The family node is looked up again for each keyword, once for HUSB here and once
                ' for WIFE below.
                PNode = FindKeywordUnderNodeAtOneLevelBelow(FindNodeByID(FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily), "HUSB", False)
                While Not PNode Is Nothing
                    PID = GetTopLevelID(PNode.value)
                    If PID <> ID Then
                        spouses.IndividualID = PID
                        spouses.IndividualType = enumFamilyIndividualType.fiHusband
                        IDandFamList.Add(spouses)
                        Married = True
                    End If
                    PNode = FindKeywordAfterNodeAtSameLevel(PNode, "HUSB")
                End While

                PNode = FindKeywordUnderNodeAtOneLevelBelow(FindNodeByID(FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily), "WIFE", False)
                While Not PNode Is Nothing
                    PID = GetTopLevelID(PNode.value)
                    If PID <> ID Then
                        spouses.IndividualID = PID
                        spouses.IndividualType = enumFamilyIndividualType.fiWife
                        IDandFamList.Add(spouses)
                        Married = True
                    End If
                    PNode = FindKeywordAfterNodeAtSameLevel(PNode, "WIFE")
                End While

                If Married = False Then
                    spouses.IndividualID = -1
                    IDandFamList.Add(spouses)
                End If

                FAMSNode = FindKeywordAfterNodeAtSameLevel(FAMSNode, "FAMS")

            End While
        End If
        Return (IDandFamList)
    End Function
    ''' <summary>
    ''' For each FAMC family, lists the HUSB and WIFE entries that are not the individual. An entry
    ''' with IndividualID -1 is added only when the family has neither tag. A HUSB or WIFE pointing
    ''' back to the individual still counts as identified, so it suppresses the -1 entry.
    ''' </summary>
    Public Function GetIndividualsParents(ByVal ID As Long) As List(Of IndividualIDAndFamilyIDStruc)
        Dim Individual As clsGEDCOMNode = FindNodeByID(ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
        Dim IDandFamList As New List(Of IndividualIDAndFamilyIDStruc)
        Dim parentfamily As IndividualIDAndFamilyIDStruc
        If Not Individual Is Nothing Then
            Dim FAMCNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(Individual, "FAMC", False)
            While Not FAMCNode Is Nothing
                Dim FamilyID As Long = GetTopLevelID(FAMCNode.value)
                parentfamily.FamilyID = FamilyID

                Dim PNode As clsGEDCOMNode
                Dim PID As Long
                Dim ParentIdentified As Boolean = False

                PNode = FindKeywordUnderNodeAtOneLevelBelow(FindNodeByID(FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily), "HUSB", False)
                While Not PNode Is Nothing
                    ParentIdentified = True
                    PID = GetTopLevelID(PNode.value)
                    If PID <> ID Then
                        parentfamily.IndividualID = PID
                        parentfamily.IndividualType = enumFamilyIndividualType.fiHusband
                        IDandFamList.Add(parentfamily)
                    End If
                    PNode = FindKeywordAfterNodeAtSameLevel(PNode, "HUSB")
                End While

                PNode = FindKeywordUnderNodeAtOneLevelBelow(FindNodeByID(FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily), "WIFE", False)
                While Not PNode Is Nothing
                    ParentIdentified = True
                    PID = GetTopLevelID(PNode.value)
                    If PID <> ID Then
                        parentfamily.IndividualID = PID
                        parentfamily.IndividualType = enumFamilyIndividualType.fiWife
                        IDandFamList.Add(parentfamily)
                    End If
                    PNode = FindKeywordAfterNodeAtSameLevel(PNode, "WIFE")
                End While
                If ParentIdentified = False Then
                    parentfamily.IndividualID = -1
                    IDandFamList.Add(parentfamily)
                End If

                FAMCNode = FindKeywordAfterNodeAtSameLevel(FAMCNode, "FAMC")
            End While
        End If
        Return IDandFamList
    End Function
    ''' <summary>
    ''' Folds the flat list from GetIndividualsParents into one FamilyParentStruc per family. This
    ''' relies on that list keeping each family's entries together. For example, (F1, husband 10),
    ''' (F1, wife 11), (F2, -1) become {F1, Parent1 10, Parent2 11} and {F2, Parent1 -1}.
    ''' </summary>
    Function GetIndividualFamilyParents(ByVal Ind As Long) As List(Of FamilyParentStruc)
        Dim ParentList As New List(Of IndividualIDAndFamilyIDStruc)
        ParentList = GetIndividualsParents(Ind)
        Dim FamList As New List(Of FamilyParentStruc)
        If ParentList.Count > 0 Then
            Dim FPS As FamilyParentStruc = Nothing
            For a As Integer = 0 To ParentList.Count - 1
                Dim IIFS As IndividualIDAndFamilyIDStruc = ParentList.Item(a)
                ' OrElse keeps FPS.FamilyID from being read on the first pass, while FPS is still
                ' Nothing. A change of FamilyID closes the current group and adds it.
                If a = 0 OrElse IIFS.FamilyID <> FPS.FamilyID Then
                    If a > 0 Then
                        FamList.Add(FPS)
                    End If
                    FPS = New FamilyParentStruc
                    FPS.FamilyID = IIFS.FamilyID
                End If
                ' The first entry of a group fills Parent1 while it is still -1. Later entries
                ' write Parent2, so a third parent in one family overwrites the second.
                If FPS.Parent1 = -1 Then
                    FPS.Parent1 = IIFS.IndividualID
                    FPS.Parent1Type = IIFS.IndividualType
                Else
                    FPS.Parent2 = IIFS.IndividualID
                    FPS.Parent2Type = IIFS.IndividualType
                End If
            Next
            ' The last group is never closed inside the loop, so it is added here.
            FamList.Add(FPS)
        End If
        Return FamList
    End Function
    ''' <summary>
    ''' Lists one FamilyParentStruc per FAMS family with the individual as Parent1 and the other
    ''' partner as Parent2. Parent1Type comes from whether the individual appears as HUSB or WIFE.
    ''' When there are several other partners, the last one read wins, and WIFE entries are read
    ''' after HUSB entries.
    ''' </summary>
    Function GetIndividualFamilyAsParent(ByVal Ind As Long) As List(Of FamilyParentStruc)
        Dim FamList As New List(Of FamilyParentStruc)
        Dim IndividualNode As clsGEDCOMNode = FindNodeByID(Ind, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
        If Not IndividualNode Is Nothing Then
            Dim FAMSNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(IndividualNode, "FAMS", False)
            While Not FAMSNode Is Nothing
                Dim FamSpse As New FamilyParentStruc
                FamSpse.FamilyID = GetTopLevelID(FAMSNode.value)
                FamSpse.Parent1 = Ind
                Dim PNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(FindNodeByID(FamSpse.FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily), "HUSB", False)
                While Not PNode Is Nothing
                    Dim PID As Long = GetTopLevelID(PNode.value)
                    If PID <> Ind Then
                        FamSpse.Parent2 = PID
                        FamSpse.Parent2Type = enumFamilyIndividualType.fiHusband
                    Else
                        FamSpse.Parent1 = PID
                        FamSpse.Parent1Type = enumFamilyIndividualType.fiHusband
                    End If
                    PNode = FindKeywordAfterNodeAtSameLevel(PNode, "HUSB")
                End While
                PNode = FindKeywordUnderNodeAtOneLevelBelow(FindNodeByID(FamSpse.FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily), "WIFE", False)
                While Not PNode Is Nothing
                    Dim PID As Long = GetTopLevelID(PNode.value)
                    If PID <> Ind Then
                        FamSpse.Parent2 = PID
                        FamSpse.Parent2Type = enumFamilyIndividualType.fiWife
                    Else
                        FamSpse.Parent1 = PID
                        FamSpse.Parent1Type = enumFamilyIndividualType.fiWife
                    End If
                    PNode = FindKeywordAfterNodeAtSameLevel(PNode, "WIFE")
                End While
                FamList.Add(FamSpse)
                FAMSNode = FindKeywordAfterNodeAtSameLevel(FAMSNode, "FAMS")
            End While
        End If
        Return FamList
    End Function

    ''' <summary>
    ''' Collects the siblings of each parent, together with each of those siblings' known spouses,
    ''' without duplicates. This means aunts and uncles by marriage are included.
    ''' </summary>
    Function GetIndividualsUnclesAunts(ByVal ID As Long) As List(Of Long)
        Dim SeedNode As clsGEDCOMNode = FindNodeByID(ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
        Dim IDList As New List(Of Long)
        If Not SeedNode Is Nothing Then
            For Each f As IndividualIDAndFamilyIDStruc In GetIndividualsParents(ID)
                For Each a As Long In GetIndividualsSiblings(f.IndividualID)
                    If IDList.Contains(a) = False Then
                        IDList.Add(a)
                    End If
                    For Each UnclesAuntSpouses As IndividualIDAndFamilyIDStruc In GetIndividualsSpouses(a)
                        If UnclesAuntSpouses.IndividualID <> -1 AndAlso IDList.Contains(UnclesAuntSpouses.IndividualID) = False Then
                            IDList.Add(UnclesAuntSpouses.IndividualID)
                        End If
                    Next
                Next
            Next
        End If
        Return IDList
    End Function
    ''' <summary>
    ''' Collects the children of every sibling from the sibling's own FAMS families, without
    ''' duplicates.
    ''' </summary>
    Function GetIndividualsNephewsNieces(ByVal ID As Long) As List(Of Long)
        Dim SeedNode As clsGEDCOMNode = FindNodeByID(ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
        Dim IDList As New List(Of Long)
        If Not SeedNode Is Nothing Then
            For Each s As Long In GetIndividualsSiblings(ID)
                For Each f As IndividualIDAndFamilyIDStruc In GetIndividualsChildren(s)
                    If IDList.Contains(f.IndividualID) = False Then
                        IDList.Add(f.IndividualID)
                    End If
                Next
            Next
        End If
        Return IDList
    End Function
    ''' <summary>
    ''' Collects the children of each parent's siblings. It also adds the children of those
    ''' siblings' spouses, which brings in children from a spouse's other families. Duplicates are
    ''' removed.
    ''' </summary>
    Public Function GetIndividualsCousins(ByVal ID As Long) As List(Of Long)

        Dim SeedNode As clsGEDCOMNode = FindNodeByID(ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
        Dim IDList As New List(Of Long)
        If Not SeedNode Is Nothing Then
            For Each f As IndividualIDAndFamilyIDStruc In GetIndividualsParents(ID)
                For Each s As Long In GetIndividualsSiblings(f.IndividualID)
                    For Each c As IndividualIDAndFamilyIDStruc In GetIndividualsChildren(s)
                        If IDList.Contains(c.IndividualID) = False Then
                            IDList.Add(c.IndividualID)
                        End If
                    Next
                    For Each s3 As IndividualIDAndFamilyIDStruc In GetIndividualsSpouses(s)
                        If s3.IndividualID <> -1 Then
                            For Each c1 As IndividualIDAndFamilyIDStruc In GetIndividualsChildren(s3.IndividualID)
                                If IDList.Contains(c1.IndividualID) = False Then
                                    IDList.Add(c1.IndividualID)
                                End If
                            Next
                        End If
                    Next
                Next
            Next
        End If
        Return IDList
    End Function

    ''' <summary>
    ''' For each FAMC family, takes every HUSB and WIFE and adds all children from all of that
    ''' parent's FAMS families, so half-siblings are included. The individual itself is excluded and
    ''' duplicates are removed.
    ''' </summary>
    Function GetIndividualsSiblings(ByVal ID As Long) As List(Of Long)
        Dim Individual As clsGEDCOMNode = FindNodeByID(ID, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual)
        Dim SibList As New List(Of Long)
        If Not Individual Is Nothing Then
            Dim FAMCNode As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(Individual, "FAMC", False)
            While Not FAMCNode Is Nothing
                Dim HusbandWasIdentified As Boolean = False
                Dim FamilyID As Long = GetTopLevelID(FAMCNode.value)
                Dim Node As clsGEDCOMNode = FindKeywordUnderNodeAtOneLevelBelow(FindNodeByID(FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily), "HUSB", False)
                While Not Node Is Nothing
                    HusbandWasIdentified = True
                    Dim ParentID As Long = GetTopLevelID(Node.value)
                    For Each Child As IndividualIDAndFamilyIDStruc In GetIndividualsChildren(ParentID)
                        If Child.IndividualID <> ID And SibList.Contains(Child.IndividualID) = False Then
                            SibList.Add(Child.IndividualID)
                        End If
                    Next
                    Node = FindKeywordAfterNodeAtSameLevel(Node, "HUSB")
                End While
                Node = FindKeywordUnderNodeAtOneLevelBelow(FindNodeByID(FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily), "WIFE", False)
                While Not Node Is Nothing
                    ' HusbandWasIdentified is also set by a WIFE, so the CHIL fallback below runs
                    ' only when the family has no parent at all.
                    HusbandWasIdentified = True
                    Dim ParentID As Long = GetTopLevelID(Node.value)
                    For Each Child As IndividualIDAndFamilyIDStruc In GetIndividualsChildren(ParentID)
                        If Child.IndividualID <> ID And SibList.Contains(Child.IndividualID) = False Then
                            SibList.Add(Child.IndividualID)
                        End If
                    Next
                    Node = FindKeywordAfterNodeAtSameLevel(Node, "WIFE")
                End While
                ' With no parents to go through, the siblings are read straight from the family's
                ' own CHIL entries.
                If HusbandWasIdentified = False Then
                    Node = FindKeywordUnderNodeAtOneLevelBelow(FindNodeByID(FamilyID, clsGEDCOMNode.TopLevelNodeTypes.gcFamily), "CHIL", False)
                    While Not Node Is Nothing
                        Dim ChilID As Long = GetTopLevelID(Node.value)
                        If ChilID <> ID And SibList.Contains(ChilID) = False Then
                            SibList.Add(ChilID)
                        End If
                        Node = FindKeywordAfterNodeAtSameLevel(Node, "CHIL")
                    End While
                End If
                FAMCNode = FindKeywordAfterNodeAtSameLevel(FAMCNode, "FAMC")
            End While
        End If
        Return SibList
    End Function

#End Region

End Class
