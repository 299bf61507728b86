Option Strict Off
Option Explicit On

Partial Public Class frmSourceConvert
    Inherits System.Windows.Forms.Form

    Private Sub MatchIndividuals()
        'this procedure links current header rows with individuals in the listview. It attempts to do
        'this with up to seven different algorithms to give the best chance of matching everyone.

        For Each lvw As ListViewItem In lvwPeople.Items
            ' Reset so every pass starts from no links.
            lvw.Tag = -1 'Clear tags
        Next

        'Clear row tags
        Dim RowNum As Integer
        For RowNum = 0 To GrdCensus.Rows.Count - 1
            GrdCensus.Rows(RowNum).Tag = -1
        Next

        ' Seven passes from strictest to loosest, so strong matches claim rows first: 1 whole name
        ' prefix, 2 first word prefix, 3 first word anywhere, each also needing the SubItems(1)
        ' test; 4 to 6 repeat the name tests without it; 7 uses only the SubItems(1) test.
        For Loop3 = 1 To 7

            For RowNum = 0 To GrdCensus.Rows.Count - 1
                Dim row As DataGridViewRow = GrdCensus.Rows(RowNum)
                ' Highlighted rows (row 0, set by HighlightFirstRow) are taken as column headings
                ' and never linked.
                If row.HeaderCell.Style.BackColor <> HighlightCellBackColor Then
                    For Each lvw As ListViewItem In lvwPeople.Items
                        If lvw.Tag = -1 Then
                            'lvwpeople item that has no block rows corresponding is found. Search through GRD row for corresponding name (that is not already processed).
                            Dim NameTest, SurnameTest As Boolean
                            NameTest = False
                            SurnameTest = False

                            ' NameTest and SurnameTest are set by any cell in the row, so the two
                            ' tests may be met by different cells.
                            For Each v As DataGridViewCell In row.Cells

                                If Loop3 = 1 Or Loop3 = 4 Then
                                    'complete match of starting string on firstname
                                    If IsNullString(v.Value).ToLower.StartsWith( _
                                        lvw.Text.ToLower) Then
                                        ' Set only while still -1, so it keeps the first column in
                                        ' which any name matched.
                                        If NameColumn = -1 Then
                                            NameColumn = row.Cells.IndexOf(v)
                                        End If
                                        NameTest = True
                                    End If

                                ElseIf Loop3 = 2 Or Loop3 = 5 Then
                                    'individual words of source name are in firstname (can contain more words), and ignore middle name.
                                    Dim w As String() = lvw.Text.ToLower.Split(" "c)
                                    ' Splitting on a single space means a name starting with a
                                    ' space gives an empty w(0), which every cell starts with and
                                    ' contains.
                                    If IsNullString(v.Value).ToLower.StartsWith( _
                                      w(0)) Then
                                        If NameColumn = -1 Then
                                            NameColumn = row.Cells.IndexOf(v)
                                        End If
                                        NameTest = True
                                    End If
                                ElseIf Loop3 = 3 Or Loop3 = 6 Then
                                    'individual words of source name are in firstname (can contain more words), and ignore middle name.
                                    Dim w As String() = lvw.Text.ToLower.Split(" "c)
                                    If IsNullString(v.Value).ToLower.Contains( _
                                      w(0)) Then
                                        If NameColumn = -1 Then
                                            NameColumn = row.Cells.IndexOf(v)
                                        End If
                                        NameTest = True
                                    End If
                                Else
                                    'do not check name for no firstname matching test.
                                    NameTest = True

                                End If
                                If Loop3 <= 3 Or Loop3 = 7 Then
                                    ' SubItems(1) is the age, filled by DisplayCensusIndividuals
                                    ' (index 0 is the name text). An empty age makes
                                    ' StartsWith("") True for every cell, so this test always
                                    ' passes for that person.
                                    If IsNullString(v.Value).ToLower.StartsWith( _
                                     lvw.SubItems(1).Text.ToLower) Then
                                        SurnameTest = True
                                    End If
                                Else
                                    '(4-6).do not check surname for no surname matching test
                                    SurnameTest = True
                                End If

                            Next

                            ' TagAlreadyAppliedLvwPeople stops a row taking a second person, and
                            ' the Tag = -1 check above stops a person taking a second row.
                            If SurnameTest And NameTest And Not TagAlreadyAppliedLvwPeople(RowNum) Then
                                'apply match to listview item and gridlistrow
                                lvw.Tag = RowNum
                                ' Records the pass and row, e.g. "2-5" for pass 2 on row 5.
                                lvw.SubItems(3).Text = Loop3.ToString & "-" & lvw.Tag
                                GrdCensus.Rows(RowNum).HeaderCell.Value = lvw.Text
                                ' Row Tag holds the person's ID string while lvw.Tag holds the row
                                ' index; rows still -1 after all passes are unlinked.
                                GrdCensus.Rows(RowNum).Tag = lvw.SubItems(2).Text 'ID Number
                                ' Leaves the people loop once the row is linked, so a row gets at
                                ' most one person per pass.
                                GoTo NextGridListRow
                            End If
                        End If
                    Next
                End If
NextGridListRow:
            Next
        Next

        ' Linked rows now show names in their headers, so the header width is refit. With no rows Mono
        ' would fit it to zero, below the minimum of 4, and throw, so an empty grid keeps its width.
        If GrdCensus.RowCount > 0 Then GrdCensus.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders)

    End Sub
    Private Function TagAlreadyAppliedLvwPeople(ByVal rn As Integer) As Boolean
        For Each lvw As ListViewItem In lvwPeople.Items
            If lvw.Tag = rn Then Return True
        Next
        Return False
    End Function

    Private Sub DisplayCensusIndividuals()
        'display individuals in census
        'include name, age, ID

        Dim ssd As List(Of ASSourcePicker.clsIndividualFact) = conFilter.GetSourceIndividualDetails

        lvwPeople.Items.Clear()
        For Each s As ASSourcePicker.clsIndividualFact In ssd

            Dim l As New ListViewItem
            l.Text = s.Name
            If Not s.Age Is Nothing Then
                ' Trim removes leading and trailing "y" characters, e.g. "34y" becomes "34". The
                ' order name, age, ID, match note is relied on by index in MatchIndividuals.
                l.SubItems.Add(s.Age.Trim("y"c))
            Else
                l.SubItems.Add("")
            End If
            l.SubItems.Add(s.ID)
            l.SubItems.Add("")
            lvwPeople.Items.Add(l)
        Next

        Dim li As Integer = 0
        For li = 0 To lvwPeople.Columns.Count - 1
            ' A width of -2 sizes each column to fit its header and content.
            lvwPeople.Columns(li).Width = -2 'resize columns
        Next
        lvwPeople.Refresh()

    End Sub

    Private Sub DisplayCensusListAndPredict()
        'predict likely census required, and sort the rest secondly by date

        ddlCensus.Items.Clear()
        Dim PredCensus As New List(Of clsCensus)
        ' Only censuses whose date equals txtDate are predicted. Pass 1 needs the country in the
        ' title or place and the record type in the title; pass 2 the country only; pass 3 the
        ' same country as PreviousCountry; pass 4 any date match. Contains checks keep each census
        ' once, at its first pass.
        Dim PredCensusTest As Integer

        'go through each census and set into specific category
        For PredCensusTest = 1 To 4 'Highest to lowest confidence
            For Each c As clsCensus In CensusSettings.items
                ' Only the census date is trimmed; txtDate is compared as typed apart from case.
                If c.CensusDate.ToLower.Trim = txtDate.Text.ToLower Then
                    If PredCensusTest <= 2 And (conFilter.SourceTitleContains( _
                    c.Country) Or conPlaceAddress.TxtPlace.Text.ToLower.Contains( _
                    c.Country.ToLower)) Then
                        If (PredCensusTest = 2 Or (PredCensusTest = 1 And _
                                                   conFilter.SourceTitleContains(c.RecordType))) _
                                                   AndAlso Not PredCensus.Contains(c) Then
                            PredCensus.Add(c)
                        End If

                    ElseIf PredCensusTest = 3 Then
                        If PreviousCountry = c.Country AndAlso Not PredCensus.Contains(c) Then
                            PredCensus.Add(c)
                        End If
                    ElseIf PredCensusTest = 4 AndAlso Not PredCensus.Contains(c) Then
                        PredCensus.Add(c)
                    End If
                End If
            Next
        Next

        ' Sorted orders the remaining censuses by their text. It is turned off before the inserts,
        ' because a sorted list would place inserted items by sort order rather than at the given
        ' index.
        ddlCensus.Sorted = True
        'add the remaining census in sorted order
        For Each CensusMember In CensusSettings.items
            If Not PredCensus.Contains(CensusMember) Then
                ddlCensus.Items.Add(CensusMember)
            End If
        Next
        ddlCensus.Sorted = False

        'add predicted census to beginning of list
        For Each PredCensusMember In PredCensus
            ' Item i of PredCensus goes to position i, so predictions sit on top in confidence
            ' order.
            ddlCensus.Items.Insert(PredCensus.IndexOf(PredCensusMember), PredCensusMember)
        Next

        If PredCensus.Count > 0 Then
            ' Index 0 is the most confident prediction.
            ddlCensus.SelectedIndex = 0
        Else
            ddlCensus.SelectedIndex = -1
        End If

    End Sub

    Private Sub ConvertCensusSourceToTable(ByRef Source As String, ByVal PlainTextSource As Boolean)
        'take a census, and convert to grid

        Dim SL As New List(Of String) 'string list
        Dim GL As New List(Of List(Of String)) 'grid list

        If Not PlainTextSource Then
            ' Source is ByRef and is overwritten at the end with the cleaned lines, including the
            ' tab and "^" substitutions made below.
            Source = GedcomRTFStrip(Source)
        End If

        'convert text to stringlist
        ConvertTextToStringList(Source, SL)

        'remove short lines
        RemoveShortLines(SL)

        'split up multiple spaces and other column symbols on one line
        Dim c As Char
        If PlainTextSource Then
            ConvertMultiSpacesToTab(SL)
            ' ConvertMultiSpacesToTab has already turned every "|" and double space into a tab, so
            ' "|" and "^" score zero here. If no candidate scores above zero, Nothing (character
            ' code 0) comes back and a space is used.
            c = PredictColumnSeparator(SL)
            If c = Nothing Then
                c = " "c
            End If
        Else
            ' Rich text input is always split on "|".
            c = "|"c
        End If

        'convert to grid list, using 'c' as deliminater
        ConvertStringListToGridList(SL, GL, c)

        'remove junk lines before & after list (denoted by number of cells and after age criteria)
        'remove junk cells before &after grid
        'ie. arrange data so that only grid is visible
        Dim PG As String = ""
        Dim PO As String = ""
        GridListProcess(GL, PG, PO)

        'fill shorter lines until consistent width
        GridListPostProcess(GL)

        'assemble grid
        DisplayGridList(GL, PG, PO)

        'reassemble sourcetext
        ConvertStringListToText(SL, Source)
    End Sub

    Private Sub ConvertTextToStringList(ByVal t As String, ByRef tL As List(Of String))
        Dim b As String = ""

        ' A lone LF (the line end of Mono's text boxes) breaks a line as CR and CRLF do.
        For Each c As Char In t.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
            ' Empty lines are kept here and removed by RemoveShortLines.
            If c = vbCr Then
                tL.Add(b)
                b = ""
            ElseIf c <> vbLf Then
                b &= c
            End If
        Next
        If b <> "" Then
            tL.Add(b)
        End If
    End Sub
    Private Sub RemoveShortLines(ByRef tL As List(Of String))
        'remove lines that have less than seven characters in them
        Dim i As Long
        ' Runs backwards so RemoveAt does not shift lines not yet checked.
        For i = tL.Count - 1 To 0 Step -1
            If tL(i).Length < 7 Then
                tL.RemoveAt(i)
            End If
        Next
    End Sub
    Private Sub ConvertMultiSpacesToTab(ByRef tL As List(Of String))
        'convert all multiple spaces to tab
        Dim Skip As Boolean = True
        For LineCount As Integer = 0 To tL.Count - 1
            ' Called once per line before the loop; True means its commas are already bars, so the
            ' comma stripping below is skipped.
            Skip = DealWithCommasIntelligently(tL(LineCount))
            Dim v As String
            v = ""
            ' Repeats until the line stops changing, since one replacement can expose another,
            ' e.g. three spaces become tab plus space, then a single tab.
            While v <> tL(LineCount)
                v = tL(LineCount)
                tL(LineCount) = tL(LineCount).Trim.Replace( _
                    "|" & vbTab, vbTab).Replace(vbTab & "|", vbTab).Replace("|", vbTab).Replace("  ", vbTab).Replace(" " & vbTab, vbTab).Replace(vbTab & " ", vbTab)

                If Skip = False Then
                    tL(LineCount) = tL(LineCount).Replace(vbTab & ",", vbTab).Replace("," & vbTab, vbTab)
                End If

                tL(LineCount) = tL(LineCount).Replace(vbTab & ";", vbTab).Replace(";" & vbTab, vbTab).TrimEnd(New Char() {";"c, " "c, ","c, vbTab})

                ' Only the first line collapses double tabs, so it has no empty cells, while later
                ' lines keep empty cells as blank columns.
                If LineCount = 0 Then
                    tL(LineCount) = tL(LineCount).Replace(vbTab & vbTab, vbTab)
                End If
            End While
        Next
    End Sub

    Private Function DealWithCommasIntelligently(ByRef line As String) As Boolean


        'Attempt to discover commas used as number divide by searching for a limited
        'number of commas.
        Dim CommasFound As Integer = 0
        ' Counts commas not followed by a space, capped at 3. Three or more mark the line as comma
        ' separated; fewer leave it as it is, since they may be thousands separators or
        ' punctuation. E.g. "John,Smith,Head,34" becomes "John|Smith|Head|34".
        For x As Integer = 0 To line.Length - 2
            If line.Substring(x, 1) = "," AndAlso line.Substring(x + 1, 1) <> " " Then
                If CommasFound = 3 Then Exit For
                CommasFound += 1
            End If
        Next

        'If comma usage does not appear to be as numerical divider, then
        'convert all deliminating commas to bars.
        If CommasFound = 3 Then
            'Parse string, noting when there is a deliminating comma,
            'and convert to a "|".
            Dim x As Integer
            Dim sres As String = ""
            ' Stops one short of the end because each step looks one character ahead; the last
            ' character is appended after the loop, so a trailing comma is kept.
            For x = 0 To line.Length - 2
                If line.Substring(x, 1) = "," AndAlso line.Substring(x + 1, 1) <> " " Then
                    sres &= "|"
                Else
                    sres &= line.Substring(x, 1)
                End If
            Next
            sres &= line.Substring(line.Length - 1)

            'Overwrite current line string with sres, and return True
            line = sres
            Return True
        Else
            Return False
        End If

    End Function

    Private Function PredictColumnSeparator(ByVal tL As List(Of String)) As Char
        'what column symbol is most likely in this document?
        Dim GuessList As New List(Of Char)
        Dim BestGuessPerc As New List(Of Decimal)
        Dim BestGuessPos As Integer = -1
        Dim BestGuessAve As Double = 0
        Dim CharCount As Integer

        GuessList.AddRange(New Char() {",", vbTab, "|", ";", "-", "^"})

        For Each Sep As Char In GuessList
            CharCount = 0 'count instances of a particular symbol

            'Convert double spaces to "^" character
            If Sep = "^" Then
                ' Double spaces are replaced in the caller's list itself, and the change stays in
                ' the lines passed back.
                For Loop1 As Integer = 0 To tL.Count - 1
                    tL(Loop1) = tL(Loop1).Replace("  ", "^")
                Next
            End If

            'go through each line, count average number of Sep symbols
            For Each s As String In tL
                For Loop2 As Integer = 0 To s.Length - 1
                    If s(Loop2) = Sep Then
                        CharCount += 1
                    End If
                Next
            Next
            If Sep = "," Then
                ' One comma per line is discounted, so a line with a single comma scores zero for
                ' ",".
                CharCount -= tL.Count 'compensate for commas used to separate thousands
            End If

            ' With no lines the division gives NaN, which never compares greater, so an empty list
            ' returns Nothing. BestGuessAve is a Double, so the stored average keeps its fraction,
            ' e.g. 2.4 is kept as 2.4.
            If CharCount / tL.Count > BestGuessAve Then
                BestGuessAve = CharCount / tL.Count
                ' BestGuessPerc gets one entry per candidate after this check, so its count equals
                ' the index of Sep in GuessList.
                BestGuessPos = BestGuessPerc.Count
            End If
            If tL.Count > 0 Then
                BestGuessPerc.Add(CharCount / tL.Count)
            Else
                BestGuessPerc.Add(0)
            End If

        Next

        'outcome : select guesslist item with greatest consistent average.
        If BestGuessPos = -1 Then
            Return Nothing
        Else
            Return GuessList(BestGuessPos)
        End If

    End Function

    Private Sub ConvertStringListToGridList( _
    ByRef SL As List(Of String), ByRef GL As List(Of List(Of String)), ByVal SplitChar As Char)
        'split string across deliminators
        For Each s As String In SL
            Dim r As New List(Of String)
            GL.Add(r)
            ' Adjacent separators give empty cells, so rows can differ in length until
            ' GridListPostProcess pads them.
            For Each w As String In s.Split(SplitChar)
                r.Add(w.Trim)
            Next w
        Next s
    End Sub

    Private Sub GridListProcess(ByRef GL As List(Of List(Of String)), ByRef PreGrid As String, _
        ByRef PostGrid As String)


        'remove lines fitting the definition of "not a grid", and remember their content
        Dim InGrid As Boolean = False
        PreGrid = ""
        PostGrid = ""
        Dim TopGridLine As Integer = -1
        Dim BottomGridLine As Integer = -1
        Dim LineNumber As Integer = 0

        For Each RL As List(Of String) In GL
            ' Lines of at most two cells before the first wider line are header text; TopGridLine
            ' ends as the index of the last of them. BottomGridLine is reset whenever a wider line
            ' follows, so only a trailing run of short lines becomes footer. Short lines inside
            ' the grid stay. If no line is wider than two cells, every line goes to PreGrid.
            If RL.Count <= 2 Then
                'Line might be header
                If Not InGrid Then
                    TopGridLine += 1
                ElseIf BottomGridLine = -1 Then
                    BottomGridLine = LineNumber
                End If
            Else
                'Line is grid (has more than 2 columns)
                InGrid = True
                If BottomGridLine > -1 Then BottomGridLine = -1 'Line is grid, not footer
            End If
            LineNumber += 1
        Next RL

        Dim LineNum As Integer
        Dim Line As String
        ' Removes from the bottom so indices stay valid, and prepends so PreGrid and PostGrid keep
        ' the original line order, cells joined by spaces.
        For LineNum = GL.Count - 1 To 0 Step -1

            If BottomGridLine > -1 And LineNum >= BottomGridLine Then
                'record contents (usually original source)
                Line = ""
                For Each c As String In GL(LineNum)
                    Line &= c & " "
                Next
                PostGrid = Line.Trim & vbCrLf & PostGrid
                GL.RemoveAt(LineNum)
            ElseIf TopGridLine > -1 And LineNum <= TopGridLine Then
                'record contents (usually declaration or postcode)
                Line = ""
                For Each c As String In GL(LineNum)
                    Line &= c & " "
                Next
                PreGrid = Line.Trim & vbCrLf & PreGrid
                GL.RemoveAt(LineNum)
            End If
        Next

        ' The grid is rebuilt with no cell in edit, so the split buttons stay off until
        ' CellBeginEdit enables them.
        tsbLeftSplit.Enabled = False
        tsbRightSplit.Enabled = False
    End Sub

    Private Sub GridListPostProcess(ByRef GL As List(Of List(Of String)))
        'Adjust line lengths so that they are equal length, and that
        'blank columns are removed.

        Dim MaxlineLength As Integer = 0

        'Find largest subcollection in grid list
        'set grid list column number to largest line length.
        Dim StringList As List(Of String)
        For Each StringList In GL
            If StringList.Count > MaxlineLength Then MaxlineLength = StringList.Count
        Next StringList


        ' Every row is padded to the widest, so DisplayGridList creates all columns from the first
        ' row.
        For Loop1 As Integer = 0 To GL.Count - 1
            While GL(Loop1).Count < MaxlineLength
                GL(Loop1).Add("")
            End While
        Next

        'remove fully blank cells
        If GL.Count >= 2 And MaxlineLength > 2 Then
            ' Works from the right while the first row's cell is blank, stopping at the first
            ' column with heading text. Data moves one place left into an empty neighbour and can
            ' cascade, e.g. heading ["Name","Age","",""] with row ["Ann","","","34"] gives
            ' ["Ann","34","",""]. The column count is unchanged.
            For Loop2 As Integer = MaxlineLength - 1 To 1 Step -1
                If GL(0).Item(Loop2) <> "" Then Exit For

                For Loop3 As Integer = 1 To GL.Count - 1
                    If GL(Loop3).Item(Loop2 - 1) = "" And GL(Loop3).Item(Loop2) <> "" Then
                        'blank cell found, move stuff in from the right, if it exists.
                        GL(Loop3).Item(Loop2 - 1) = GL(Loop3).Item(Loop2)
                        GL(Loop3).Item(Loop2) = ""
                    End If
                Next Loop3
            Next
        End If

    End Sub

    Private Function CreateGridColumn() As DataGridViewTextBoxColumn
        Dim NewColumn As New DataGridViewTextBoxColumn()
        Dim NewStyle As New DataGridViewCellStyle

        NewStyle.BackColor = ColourSchemeCurrent.ColourPanel
        ' Sorting is disabled because row indices are kept in lvw.Tag and row 0 is taken as the
        ' heading row; reordering would break both.
        NewColumn.SortMode = DataGridViewColumnSortMode.NotSortable
        NewColumn.HeaderCell.Style = NewStyle
        Return NewColumn
    End Function

    ''' <summary>
    ''' The parameter shares the field's name, so inside this method grdcensus is the argument, not
    ''' the form's grid.
    ''' </summary>
    Protected Overloads Sub AddGridColumn( _
    ByRef grdcensus As DataGridView, Optional ByVal ColNumber As Integer = -1)
        ' -1 appends; any other value inserts at that index.
        If ColNumber = -1 Then
            grdcensus.Columns.Add(CreateGridColumn)
        Else
            grdcensus.Columns.Insert(ColNumber, CreateGridColumn)

        End If
    End Sub

    Private Sub ConvertStringListToText(ByRef tL As List(Of String), ByRef t As String)
        t = ""
        For Each s As String In tL
            ' Every line, including the last, ends with a newline.
            t &= s & vbNewLine
        Next
    End Sub

    Private Sub DisplayGridList(ByRef GL As List(Of List(Of String)), ByRef PreGrid As String, ByRef PostGrid As String)
        GrdCensus.Rows.Clear()
        GrdCensus.Columns.Clear()

        'add columns and rows, and fill up content
        Dim RowCount As Integer = -1
        Dim SavedColumnNum As Integer = 0
        For Each l As List(Of String) In GL
            If l.Count > SavedColumnNum Then
                'insert needed columns
                While SavedColumnNum < l.Count
                    SavedColumnNum += 1
                    AddGridColumn(GrdCensus)
                End While
            End If

            GrdCensus.Rows.Add()
            RowCount += 1
            Dim ColumnCount As Integer = -1
            For Each s As String In l
                ColumnCount += 1
                GrdCensus.Rows(RowCount).Cells(ColumnCount).Value = s.Trim
            Next
            'set active header color
            GrdCensus.Rows(RowCount).HeaderCell.Style.BackColor = ColourSchemeCurrent.ColourSubPanel
            GrdCensus.Rows(RowCount).HeaderCell.Style.ForeColor = ColourSchemeCurrent.ColourDataGridCellText
        Next

        'place text into editing boxes on right
        txtPreGrid.Text = PreGrid
        txtAfterGrid.Text = PostGrid

        'Highlight first name cell
        If GrdCensus.Rows.Count > 0 And GrdCensus.Columns.Count > 0 Then
            ' Must be set before HighlightFirstRow, which uses it to clear row 1.
            NormalCellBackColor = ColourSchemeCurrent.ColourDataGridCellBackground
            HighlightFirstRow()
        End If

        GrdCensus.ClearSelection()
    End Sub

    Private Sub HighlightFirstRow()
        ' Needs at least two rows. Only row 0 ends highlighted; row 1 is cleared in case the
        ' highlighted row has moved down to index 1.
        If GrdCensus.RowCount > 1 Then
            'remove highlight color from line 1
            If GrdCensus.Rows(1).HeaderCell.Style.BackColor = HighlightCellBackColor Then
                GrdCensus.Rows(1).HeaderCell.Style.BackColor = NormalCellBackColor
                For Loop1 As Integer = 0 To GrdCensus.Rows(1).Cells.Count - 1
                    GrdCensus.Rows(1).Cells(Loop1).Style.BackColor = NormalCellBackColor
                Next
            End If

            'add highlight color to line 0
            GrdCensus.Rows(0).HeaderCell.Style.BackColor = HighlightCellBackColor
            For Loop1 As Integer = 0 To GrdCensus.Rows(0).Cells.Count - 1
                GrdCensus.Rows(0).Cells(Loop1).Style.BackColor = HighlightCellBackColor
            Next
        End If
    End Sub

    Private Sub ddlCensus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlCensus.SelectedIndexChanged
        ' With nothing selected there is no census for the headers, so the button is disabled and
        ' the text is not redisplayed.
        If ddlCensus.SelectedItem Is Nothing Then
            tssInsertHeaders.Enabled = False
            Exit Sub
        End If
        tssInsertHeaders.Enabled = True
        DisplaySourceText()
    End Sub

    Private Sub tsbInsertHeaders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SpltBottom_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles spltBottom.Resize
        ' Passes Nothing for both arguments, so the form handler must not rely on them.
        frmSourceConvert_Resize(Nothing, Nothing)
    End Sub

    Private Sub GrdCensus_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles GrdCensus.RowsRemoved
        ' Only deleting row 0 changes the heading row, so only then is the highlight moved and
        ' matching rerun.
        If e.RowIndex = 0 Then
            HighlightFirstRow()
            MatchIndividuals()
        End If
    End Sub

    Private Sub tsbLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbLeft.Click
        LeftRightMove(-1)
    End Sub

    Private Sub GetSelectedCells(ByRef Min As Point, ByRef Max As Point)
        ' 10000 and -1 are sentinels; with no selected cells Min stays above Max.
        Min.X = 10000
        Min.Y = 10000
        Max.X = -1
        Max.Y = -1
        For Each c As DataGridViewCell In GrdCensus.SelectedCells
            If c.RowIndex < Min.Y Then Min.Y = c.RowIndex
            If c.RowIndex > Max.Y Then Max.Y = c.RowIndex
            If c.ColumnIndex < Min.X Then Min.X = c.ColumnIndex
            If c.ColumnIndex > Max.X Then Max.X = c.ColumnIndex
            c = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Moves selected cell text one column, xdiff -1 left or 1 right. An edit in progress is
    ''' committed first so the move uses the typed value.
    ''' </summary>
    Private Sub LeftRightMove(ByVal xdiff As Integer)
        'move selected cells either left or right

        If GrdCensus.IsCurrentCellInEditMode Then GrdCensus.EndEdit()

        Dim PushedGrid As Boolean = False
        Dim ColumnsUsed As New List(Of Integer)
        Dim CellList As New List(Of DataGridViewCell)

        ' Cells are copied first because changing Selected inside the loop alters SelectedCells.
        For Each c As DataGridViewCell In GrdCensus.SelectedCells
            If Not ColumnsUsed.Contains(c.ColumnIndex) Then
                ColumnsUsed.Add(c.ColumnIndex)
            End If
            CellList.Add(c)
        Next
        ColumnsUsed.Sort()

        ' Columns are handled from the side the text moves towards, e.g. moving columns 2 and 3
        ' right empties 3 into 4 before 2 goes into 3, so contents are not merged. With no
        ' selection the loop does not run.
        For Loop4 As Integer = IIf(xdiff = 1, ColumnsUsed.Count - 1, 0) _
            To IIf(xdiff = 1, 0, ColumnsUsed.Count - 1) Step xdiff * -1
            For Each c As DataGridViewCell In CellList
                If c.ColumnIndex = ColumnsUsed(Loop4) Then
                    'cut & paste content to the neighbouring column
                    If PushedGrid = False Then
                        ' PushGrid runs once per move, before the first change, and only when a
                        ' selected cell exists.
                        PushGrid()
                        PushedGrid = True
                    End If

                    ' Cells that would move past the first or last column are skipped.
                    If c.ColumnIndex + xdiff >= 0 And c.ColumnIndex + xdiff <= GrdCensus.ColumnCount - 1 Then
                        If xdiff = 1 Then
                            ' Commas at the join are trimmed and one ", " added, e.g. "Head,"
                            ' moved onto ",Farmer" gives "Head, Farmer"; text from the left column
                            ' always comes first.
                            Dim OldTarget As String = IsNullString(GrdCensus.Rows(c.RowIndex).Cells( _
                                c.ColumnIndex + 1).Value).Trim.TrimStart(","c)
                            Dim OldCurrent As String = IsNullString(GrdCensus.Rows(c.RowIndex).Cells( _
                                c.ColumnIndex).Value).Trim.TrimEnd(","c)

                            'do it with additional comma splices
                            GrdCensus.Rows(c.RowIndex).Cells(c.ColumnIndex + xdiff).Value = _
                                OldCurrent & _
                                IIf(OldTarget <> "" And OldCurrent <> "", ", " & OldTarget, OldTarget)
                        Else
                            Dim OldTarget As String = IsNullString(GrdCensus.Rows(c.RowIndex).Cells( _
                                c.ColumnIndex - 1).Value).Trim.TrimEnd(","c)
                            Dim OldCurrent As String = IsNullString(GrdCensus.Rows(c.RowIndex).Cells( _
                                c.ColumnIndex).Value).Trim.TrimStart(","c)

                            'do it with additional comma splices
                            GrdCensus.Rows(c.RowIndex).Cells(c.ColumnIndex + xdiff).Value = _
                                IIf(OldTarget <> "" And OldCurrent <> "", OldTarget & ", ", OldTarget) & _
                                OldCurrent
                        End If

                        'clear current target
                        GrdCensus.Rows(c.RowIndex).Cells(c.ColumnIndex).Value = ""

                        'change selected cell
                        GrdCensus.Rows(c.RowIndex).Cells(c.ColumnIndex + xdiff).Selected = True
                        GrdCensus.Rows(c.RowIndex).Cells(c.ColumnIndex).Selected = False
                    End If
                End If
            Next
        Next

        'remove extra columns and rows from bottom right, readjust highlights, relink individuals, readjust census text
        FitPerform()
        DisplaySourceText()
    End Sub

    Private Sub tsbRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRight.Click
        LeftRightMove(1)
    End Sub

    Private Sub tsbLeftSplit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbLeftSplit.Click
        'split left on cursor and move to left citation
        Dim c As DataGridViewCell = GrdCensus.CurrentCell
        If c.ColumnIndex > 0 Then
            PushGrid()

            ' Works only while a cell is in edit, since EditingControl is then the in-place
            ' TextBox; CellBeginEdit enables this button only for columns after the first.
            With CType(GrdCensus.EditingControl, TextBox)
                ' Splits only at a cursor with no selection and not at the start; text before the
                ' cursor is appended to the left cell after a space.
                If .SelectionLength = 0 And .SelectionStart > 0 Then
                    'take first part of selected text and move to left
                    Dim P As String = .Text.Substring(0, .SelectionStart)
                    .Text = .Text.Substring(.SelectionStart)

                    'put left half into left citation, and set the cursor to that value
                    GrdCensus.Rows(c.RowIndex).Cells(c.ColumnIndex - 1).Value &= (" " & P.Trim)
                    ' Moving the current cell ends the edit, committing the shortened text.
                    GrdCensus.CurrentCell = GrdCensus.Rows(c.RowIndex).Cells(c.ColumnIndex - 1)

                End If
            End With

            'remove extra columns and rows from bottom right, readjust highlights, relink individuals, readjust census text
            FitPerform()
            DisplaySourceText()
        End If

    End Sub

    Private Sub GrdCensus_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles GrdCensus.CellBeginEdit
        ' Each split button is enabled only when the neighbour it writes to exists.
        If e.ColumnIndex > 0 Then
            tsbLeftSplit.Enabled = True
        Else
            tsbLeftSplit.Enabled = False

        End If

        If e.ColumnIndex < GrdCensus.ColumnCount - 1 Then
            tsbRightSplit.Enabled = True
        Else
            tsbRightSplit.Enabled = False
        End If

        ' PushGrid runs at the start of every edit, before the cell changes.
        PushGrid()
    End Sub

End Class
