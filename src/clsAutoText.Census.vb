' Builds autotext from census and source-edit data: name parts, gender, age or relationship of a
' key person or spouse, system keywords such as version and date, and the whole census grid as a
' plain separated table or a tagged RTF table. Name and ID values come from GL lookups once an
' individual ID is resolved, while age and relationship are read from the frmMain.GrdCensus row at
' frmMain.CensusKeyPerson. Grid columns are matched to meaning through CurrentCensus column
' details, so the census definition and the grid must line up column for column. Separators, tags,
' titles, blank lines and hidden columns are all driven by Opt settings.
Partial Public Class clsAutoText


#Region "Transcription Specific Functions"

  ''' <summary>
  ''' Resolves an individual ID, then either formats a name field through GL or, for age,
  ''' relationship and unresolved cases, reads the key person's census grid row; a blank string is
  ''' returned when nothing matches.
  ''' </summary>
  Private Function CensusOrEditKeyPersonValues(ByVal SubKey As String, ByVal CurrentEntryType As String, ByVal Spouse As Boolean, ByVal SourceConvert As Boolean, ByRef SourceConvertForm As Form) As String

    Dim TempName As String = ""
    Dim Key As Long = -1

    ' Entry type "01" takes the key from the source-convert form or the selected census
    ' individual, and "10" from SourceEditInformation; a spouse is only available for "10", so any
    ' other case yields "[No Name]".
    If Spouse = False Then
      'get the Key or Spouse individual

      If CurrentEntryType = "01" And SourceConvert = True Then
        Key = CType(SourceConvertForm, frmSourceConvert).GetKeyIndividual
        If Key = -1 Then
          Return "[No Name]"
        End If
      ElseIf CurrentEntryType = "01" AndAlso CensusIndividuals.Count > 0 And frmMain.CensusKeyPerson > -1 And CensusIndividuals.Count - 1 >= frmMain.CensusKeyPerson Then
        Key = CType(CensusIndividuals(frmMain.CensusKeyPerson), CensusIndividual).ID
      ElseIf CurrentEntryType = "10" AndAlso SourceEditInformation.KeyPerson <> -1 Then
        Key = SourceEditInformation.KeyPerson
      Else
        Return "[No Name]"
      End If

    Else
      If CurrentEntryType = "10" AndAlso SourceEditInformation.Spouse <> -1 Then
        Key = SourceEditInformation.Spouse
      Else
        Return "[No Name]"
      End If
    End If

    ' Age and relationship are never stored per individual, so these subkeys skip the GL lookups
    ' and fall through to the census grid below.
    If Key <> -1 And SubKey <> "AGE.SHORT" And SubKey <> "AGE.LONG" And SubKey <> "RELATION" Then

      'Get value from IndiviudalsTable
      Dim TempGender As String = GL.GetIndividualGender(Key)

      ' An empty subkey is treated as the full "forenames surname" form.
      If SubKey = "" Then SubKey = "FULL"

      ' An unrecognised subkey matches no case and returns an empty string.
      Select Case SubKey
        Case "SN_GN"
          TempName = GL.NameSurnameForenames(Key)
        Case "SN_GN.CAPS"
          TempName = GL.NameSurnameForenames(Key, True)
        Case "FULL"
          TempName = GL.NameForenamesSurname(Key)
        Case "FULL.CAPS"
          TempName = GL.NameForenamesSurname(Key, True)
        Case "SN", "SN_ORIGINAL"
          TempName = GL.NameSurname(Key)
        Case "SN.CAPS", "SN_ORIGINAL.CAPS"
          TempName = GL.NameSurname(Key, True)
        Case "GN"
          TempName = GL.NameForenames(Key)
        Case "GN.CAPS"
          TempName = GL.NameForenames(Key, True)
        Case "GN_INIT", "GN_INIT.CAPS", "GN_INIT.PERIODS", "GN_INIT.CAPSPERIODS"

          ' Suffix flags are read by substring, e.g. "GN_INIT.CAPSPERIODS" asks for initials with
          ' periods and forenames in capitals, joined by a space only when initials exist.
          Dim Initials As String = GL.NameInitials(Key, (SubKey.Contains("PERIODS")), True)
          TempName = GL.NameForenames(Key, (SubKey.Contains("CAPS")), True) & IIf(Initials = "", "", " " & Initials)

        Case "INIT"
          TempName = GL.NameInitials(Key)
        Case "INIT.PERIODS"
          TempName = GL.NameInitials(Key, True)
        Case "GENDER"
          ' Gender codes other than "M" or "F" leave the result empty.
          If TempGender = "M" Then
            TempName = "male"
          ElseIf TempGender = "F" Then
            TempName = "female"
          End If
        Case "ID"
          TempName = Key.ToString
        Case "CUSTOMID"
          ' Custom IDs are only returned when the "Custom ID" option is switched on.
          If Opt.GetBooleanValue("Custom ID", "00") = True Then
            TempName = GL.GetCustomID(Key)
          Else
            TempName = ""
          End If
      End Select

      Return TempName

    End If

    ' Grid fallback for census entries: reads only the key person's row, stopping at the first
    ' non-empty cell whose column type fits the subkey.
    If CurrentEntryType = "01" AndAlso frmMain.GrdCensus.RowCount > 0 And frmMain.CensusKeyPerson <> -1 And CensusIndividuals.Count - 1 >= frmMain.CensusKeyPerson Then

      ' IDs have no census column to fall back on, so they are blank here.
      If SubKey = "ID" Or SubKey = "CUSTOMID" Then
        Return "" 'skip if ID used for a census entry
      End If
      'Populate from census table - 1 row only

      For ColumnCount As Integer = 0 To frmMain.GrdCensus.ColumnCount - 1

        ' Empty cells are skipped, so a blank age cell lets the loop go on and ends in an empty
        ' result.
        If frmMain.GrdCensus.Rows(frmMain.CensusKeyPerson).Cells(ColumnCount).Value IsNot Nothing Then

          'Gender
          If SubKey = "GENDER" Then
            If CurrentCensus.ReturnCensusColumnDetails(ColumnCount).Column <> EnumCensusColumns.cGender Then
              Continue For
            End If

            ' Common spellings are normalised to lowercase words; any other value is returned as
            ' typed.
            Select Case frmMain.GrdCensus.Rows(frmMain.CensusKeyPerson).Cells(ColumnCount).Value.ToString.ToUpper
              Case "M", "MALE"
                Return "male"
              Case "F", "FEMALE"
                Return "female"
              Case Else
                Return frmMain.GrdCensus.Rows(frmMain.CensusKeyPerson).Cells(ColumnCount).Value.ToString
            End Select

          ElseIf SubKey.StartsWith("AGE.") Then

            If CurrentCensus.ReturnCensusColumnDetails(ColumnCount).Column <> EnumCensusColumns.cAge Then
              Continue For
            End If

            ' An "AGE." subkey other than SHORT or LONG returns empty at the first age column.
            If SubKey = "AGE.SHORT" Then
              Return CType(frmMain.GrdCensus.Rows(frmMain.CensusKeyPerson).Cells(ColumnCount).Value, String)
            ElseIf SubKey = "AGE.LONG" Then
              Return ModDates.ReturnFriendlyAge(frmMain.GrdCensus.Rows(frmMain.CensusKeyPerson).Cells(ColumnCount).Value)
            Else
              Return ""
            End If

          ElseIf SubKey = "RELATION" Then

            If CurrentCensus.ReturnCensusColumnDetails(ColumnCount).Column <> EnumCensusColumns.cRelationship Then
              Continue For
            End If
            Return frmMain.GrdCensus.Rows(frmMain.CensusKeyPerson).Cells(ColumnCount).Value

          ElseIf CurrentCensus.ReturnCensusColumnDetails(ColumnCount).Column = EnumCensusColumns.cName Then

            Return frmMain.GrdCensus.Rows(frmMain.CensusKeyPerson).Cells(ColumnCount).Value.ToString

          End If

        End If

      Next

      ' No column of the required type held a value.
      Return ""

    End If

    ' Reached when no grid applies, e.g. entry type "10" with "AGE.SHORT" gives an empty string.
    Return TempName

  End Function

#End Region


#Region "System Keyword"

  ''' <summary>
  ''' Keyword matching ignores case; unknown keywords give an empty string.
  ''' </summary>
  Private Function ParseSystemKeyword(ByVal Keyword2Value As String) As String

    Dim tempKeyword = Keyword2Value.ToUpper

    Select Case tempKeyword
      Case "VERSION"
        'remove trailing 0's from version number
        Dim tempValue = Application.ProductVersion.TrimEnd("0"c)
        Return tempValue.TrimEnd("."c)
      Case "DATE"
        Return DateTime.Now.Date.ToString("dd MMM yyyy")
      Case "TRANSCRIBER"
        Return Opt.GetStringValue("Transcriber", "00")
      Case "EXTENDEDBIRTHSUPPORT"
        ' Census entries ("01") never report extended birth support; other types report "True"
        ' only when BirthPlaceParentSupport is set.
        If CurrentEntryType = "01" Then Return ""
        If BirthPlaceParentSupport = True Then Return "True"
        Return ""
      Case Else

        ' "DATE." plus a format tag sends today's date and the text after the prefix, e.g. "YEAR"
        ' from "DATE.YEAR", to ParseDateTag.
        If Keyword2Value.ToUpper.StartsWith("DATE.") Then
          Return ParseDateTag(DateTime.Now.Date.ToString("dd MMM yyyy"), Keyword2Value.Substring(5))
        End If

        Return ""

    End Select

  End Function

#End Region


#Region "AutoText - Census"

  ''' <summary>
  ''' Renders the census grid as a header line plus one line per grid row, either as a separated
  ''' text table or as RTF tags with column widths, heading styling and optional hiding of empty
  ''' columns.
  ''' </summary>
  Private Function AutoTextCensus(ByRef currentcensus As clsCensus, ByRef AutoTextExecuteValues As clsAutoText.clsAutoTextExecuteValues) As String

    Dim ReturnValue As String = ""

    ' Needs a census definition and a populated grid; without them the result is an empty string.
    If currentcensus IsNot Nothing And frmMain.GrdCensus.Columns.Count > 0 Then '- prevent stand alone code from throwing an error

      ' Column indexes are shared between the census definition and the grid, so a count mismatch
      ' returns an empty result.
      If currentcensus.Columns.Count <> frmMain.GrdCensus.Columns.Count Then Return ReturnValue

      ' The stored separator may hold the "{TAB}" token, which becomes a real tab.
      Dim ColumnSeperator As String = Opt.GetStringValue("ColumnSeparator", "01").Replace("{TAB}", ControlChars.Tab)

      Dim Heading As String = "<row> "
      Dim ColourInsertedHeading As Boolean = False
      Dim FontInsertedHeading As Boolean = False

      If AutoTextExecuteValues.RTF = True Then

        If Opt.GetIntegerValue("RTFFontSizeHeading", "01") <> 0 Then
          ' A positive size gets an explicit plus sign, e.g. 3 gives <fs="+3"> and -2 gives
          ' <fs="-2">; a zero size adds no tag.
          Heading = Heading & "<fs=""" & IIf(Opt.GetIntegerValue("RTFFontSizeHeading", "01") > 0, "+", "") & Opt.GetIntegerValue("RTFFontSizeHeading", "01").ToString & """>"
          ' These flags record which heading tags were opened so the matching closing tags are
          ' appended when the header row ends.
          ColourInsertedHeading = True
        End If

        If Opt.GetStringValue("RTFFontColourHeading", "01") <> "" Then
          Heading = Heading & "<clr=""" & Opt.GetStringValue("RTFFontColourHeading", "01") & """>"
          FontInsertedHeading = True
        End If

        ' The table attribute is left open here; column widths joined by "|" are appended in the
        ' loop below and the attribute is closed after the last column.
        ReturnValue = "<table="""

      End If

      Dim FullCensusTitle As Boolean = Opt.GetBooleanValue("RTFFullTitle", "01")

      Dim ColumnsToRemove As New List(Of Integer)

      'determine which columns (if any) need to be excluded  from the autotext
      Dim TemplateType As Integer = Opt.GetIntegerValue("AutoTextVisibility", "00")
      ' In RTF this line break is placed after each heading title; in plain text the option
      ' instead adds one line break after the header.
      Dim BlankLine As String = IIf(Opt.GetBooleanValue("AutoTextBlankLine", "01") = True, ControlChars.NewLine, "")

      For ColumnCount As Integer = 0 To currentcensus.Columns.Count - 1

        Dim currentcolumn As strucCensusColumns = currentcensus.ReturnCensusColumnDetails(ColumnCount)
        Dim ReducedGrid As Boolean = False

        ' Visibility 1 hides every column with no data, 2 hides only columns marked vHideIfNoData;
        ' any other value keeps all columns.
        If TemplateType = 1 Or (TemplateType = 2 And currentcolumn.AutoTextVisibility = EnumAutoTextVisibility.vHideIfNoData) Then
          'Iterate through each row until either no cell has a value in it or one cell does have a value in it
          Dim DataValue As Boolean = False
          For RowCount As Integer = 0 To frmMain.GrdCensus.Rows.Count - 1
            ' Whitespace-only cells count as empty.
            If frmMain.GrdCensus.Item(ColumnCount, RowCount).Value IsNot Nothing AndAlso frmMain.GrdCensus.Item(ColumnCount, RowCount).Value.ToString.Trim <> "" Then
              DataValue = True
              Exit For
            End If
          Next
          If DataValue = False Then
            ReducedGrid = True
            ColumnsToRemove.Add(ColumnCount)
          End If
        End If

        'RTF - additional line - change sizes to fraction figures
        If ReducedGrid = False Then
          If AutoTextExecuteValues.RTF = True Then
            ' Width is grid pixels times 17 times the adjustment factor, e.g. a width of 100 with
            ' factor 1 gives "1700".
            ReturnValue = ReturnValue & Convert.ToInt32(frmMain.GrdCensus.Columns(ColumnCount).Width * 17 * AutoTextExecuteValues.GridAdjustmentPercent).ToString & IIf(ColumnCount < currentcensus.Columns.Count - 1, "|", """>" & ControlChars.NewLine)
            Heading = Heading & EscapeString(IIf(FullCensusTitle = True, currentcolumn.FullTitle, currentcolumn.ShortTitle), True) & BlankLine & IIf(ColumnCount < currentcensus.Columns.Count - 1, " | ", IIf(ColourInsertedHeading = True, "</fs>", "") & IIf(FontInsertedHeading = True, "</clr>", "") & " </row>" & ControlChars.NewLine)
          Else
            ' Plain text headers always use short titles wrapped in the quote character.
            ReturnValue = ReturnValue & AutoTextExecuteValues.OptionQuoteChar & currentcolumn.ShortTitle & AutoTextExecuteValues.OptionQuoteChar & IIf(ColumnCount < currentcensus.Columns.Count - 1, ColumnSeperator, "")
          End If
        ElseIf ColumnCount = currentcensus.Columns.Count - 1 Then
          If AutoTextExecuteValues.RTF = True Then
            If ReturnValue.EndsWith("|") Then
              ReturnValue = ReturnValue.Substring(0, ReturnValue.Length - 1)
            End If
            ReturnValue = ReturnValue & """>" & ControlChars.NewLine
            If Heading.EndsWith(" | ") Then
              Heading = Heading.Substring(0, Heading.Length - 3)
            End If
            Heading = Heading & IIf(ColourInsertedHeading = True, "</fs>", "") & IIf(FontInsertedHeading = True, "</clr>", "") & " </row>" & ControlChars.NewLine
          End If
        End If
      Next

      'Add to the Return Value
      If AutoTextExecuteValues.RTF = True Then
        ReturnValue = ReturnValue & Heading
      ElseIf Opt.GetBooleanValue("AutoTextBlankLine", "01") = True Then
        ReturnValue = ReturnValue & ControlChars.NewLine
      End If

      Dim ColourInserted As Boolean = False
      Dim FontInserted As Boolean = False

      'RTF - insert font size
      If AutoTextExecuteValues.RTF = True And frmMain.GrdCensus.Rows.Count > 0 Then
        If Opt.GetIntegerValue("RTFFontSize", "01") <> 0 Then
          ReturnValue = ReturnValue & "<fs=""" & IIf(Opt.GetIntegerValue("RTFFontSize", "01") > 0, "+", "") & Opt.GetIntegerValue("RTFFontSize", "01").ToString & """>"
          ColourInserted = True
        End If

        'RTF - font colour
        If Opt.GetStringValue("RTFFontColour", "01") <> "" Then
          ReturnValue = ReturnValue & "<clr=""" & Opt.GetStringValue("RTFFontColour", "01") & """>"
          FontInserted = True
        End If

      End If

      For RowCount As Integer = 0 To frmMain.GrdCensus.Rows.Count - 1
        ' In plain text each row is led by a line break, which also ends the header line.
        ReturnValue = ReturnValue & IIf(AutoTextExecuteValues.RTF = True, "<row>", ControlChars.NewLine)
        For ColumnCount As Integer = 0 To currentcensus.Columns.Count - 1
          If ColumnsToRemove.Contains(ColumnCount) Then
            ' A hidden last column still has to close the RTF row, so the trailing " |" from the
            ' previous cell is removed first.
            If ColumnCount = currentcensus.Columns.Count - 1 And AutoTextExecuteValues.RTF = True Then
              If ReturnValue.EndsWith(" |") Then
                ReturnValue = ReturnValue.Substring(0, ReturnValue.Length - 2)
              End If
              ReturnValue = ReturnValue & " </row>" & ControlChars.NewLine
            End If
          Else
            ' Cell text comes from AutoTextCensusGetCellValue, which receives the same execute
            ' values that select RTF or plain output.
            Dim TempValue As String = AutoTextCensusGetCellValue(ColumnCount, RowCount, AutoTextExecuteValues)
            If AutoTextExecuteValues.RTF = True Then
              ReturnValue = ReturnValue & TempValue & IIf(ColumnCount < currentcensus.Columns.Count - 1, " |", " </row>" & ControlChars.NewLine)
            Else
              ReturnValue = ReturnValue & TempValue & IIf(ColumnCount < currentcensus.Columns.Count - 1, ColumnSeperator, "")
            End If
          End If
        Next
      Next

      'RTF - add closing xml tag for RTF
      If AutoTextExecuteValues.RTF = True Then
        ' Closes the table and then any body tags opened before the rows.
        ReturnValue = ReturnValue & "</table>" & ControlChars.NewLine & IIf(ColourInserted = True, "</fs>", "") & IIf(FontInserted = True, "</clr>", "")
      Else
        ReturnValue = ReturnValue & ControlChars.NewLine
      End If
    End If

    Return ReturnValue

  End Function

#End Region


End Class
