''' <summary>
''' Edits the auto-text templates of the shared AutoTextFunctions.AutoTextTemplates list: the user
''' picks a source type, picks or starts a template for it, and edits its text in a rich text box
''' with keyword and function colouring, a live preview and an error link. Each text change runs the
''' edit check and the preview at once, then restarts a 500 ms timer; when the timer fires,
''' ApplyTextFormatting recolours a hidden copy and moves its RTF back into the editor. The
''' Original* snapshots, taken when a template is shown or saved, are compared with the controls to
''' decide whether Save and Cancel are enabled. CheckForChanges, IgnoreDDLIndexChange and
''' IgnoreRTFTemplateChange mute the event handlers while the code itself changes controls. Template
''' list entries carry positions in the shared list, so that list is rebuilt after every add or
''' remove.
''' </summary>
Public Class frmAutoTextTemplate

    ''' <summary>
    ''' Title as it was when the current template was shown or last saved; TemplateEdited compares
    ''' txtTitle against it.
    ''' </summary>
    Private OriginalTitle As String = ""
    Private OriginalTemplate As String = ""
    ''' <summary>
    ''' Position in AutoTextFunctions.AutoTextTemplates of the template being edited; -1 means a new
    ''' or duplicated template, which cmdSave_Click adds rather than overwrites.
    ''' </summary>
    Private OriginalTemplateIndex As Integer = -1
    ''' <summary>
    ''' RTF flag of the template as shown, compared with chkRich to detect a change of output type.
    ''' </summary>
    Private OriginalRTF As Boolean = False
    Private CheckForChanges As Boolean = False  ' Set to true once form is loaded (or duplicated etc) to enable check on content has been changed
    ''' <summary>
    ''' While True, ddlTemplates_SelectedIndexChanged does nothing, so code can refill or clear the
    ''' list without reloading a template.
    ''' </summary>
    Private IgnoreDDLIndexChange As Boolean = False
    ''' <summary>
    ''' While True, rtfTemplate_TextChanged and CheckTimer do nothing, so RTF rewrites made by the
    ''' formatter are not taken as user edits.
    ''' </summary>
    Private IgnoreRTFTemplateChange As Boolean = False
    ''' <summary>
    ''' Hidden editor that holds the colouring work; its RTF is copied into rtfTemplate in one step,
    ''' so the visible editor is rewritten only once per pass.
    ''' </summary>
    Private rtfCopy As New FullRichtextBox
    ''' <summary>
    ''' One instance for each open function or bracketed keyword met during the colouring scan; the
    ''' innermost one is held in TemplateFunction and the outer ones wait on a stack until a ]
    ''' closes the inner one.
    ''' </summary>
    Private Class clsFormattingFunction  '/// Used to nest colours within functions
        Public FunctionStart As Integer
        Public FunctionLength As Integer
        ''' <summary>
        ''' Stays -1 until the closing ] is reached.
        ''' </summary>
        Public FunctionEnd As Integer = -1
        ''' <summary>
        ''' Number of arguments; only ArgumentCount - 1 % separators are coloured, so a two-argument
        ''' function colours one %.
        ''' </summary>
        Public ArgumentCount As Integer
        ''' <summary>
        ''' Positions of the % separators coloured so far, which also limits how many get coloured.
        ''' </summary>
        Public ArgumentPos As List(Of Integer)
        Public TextColour As Color
        ''' <summary>
        ''' True for a bracketed keyword such as {CELL[ rather than an =NAME[ function; at its ] the
        ''' scan goes back to waiting for the keyword's closing }.
        ''' </summary>
        Public InKeyword As Boolean = False

        Public Sub New(FunctionstartPos As Integer,
                       FunctionLen As Integer,
                       FunctionArguments As Integer,
                       ChosenColour As Color,
                       IsCommand As Boolean)
            FunctionStart = FunctionstartPos
            FunctionLength = FunctionLen
            ArgumentCount = FunctionArguments
            ArgumentPos = New List(Of Integer)
            TextColour = ChosenColour
            InKeyword = IsCommand
        End Sub

    End Class
    ''' <summary>
    ''' Editor colours read from the options by SetAutoTextLocalColours; the Nest colours mark
    ''' functions nested one to four levels deep.
    ''' </summary>
    Private ColourText As Color = New Color
    Private ColourKeyword As Color = New Color
    Private ColourFunction As Color = New Color
    Private ColourAnnotation As Color = New Color
    Private ColourNest1 As Color = New Color
    Private ColourNest2 As Color = New Color
    Private ColourNest3 As Color = New Color
    Private ColourNest4 As Color = New Color
    ''' <summary>
    ''' When False every nesting level uses ColourFunction.
    ''' </summary>
    Private UseNesting As Boolean = True
    ''' <summary>
    ''' Font name and size kept as text; they are turned into a Font in a Try block so that bad
    ''' option values leave the editor font as it was.
    ''' </summary>
    Private FontAutoTextEditor As String
    Private FontSizeAutoTextEditor As String
    Private AnnotationItalic As Boolean
    ''' <summary>
    ''' Undo stack for rtfTemplate; each edit path pushes the current state before changing the
    ''' text.
    ''' </summary>
    Private WithEvents UndoRedo As New ASRichText.clsUndoRedo

    ''' <summary>
    ''' Filled by ParseTextString in GeneratePreview and read by lnkError to select the faulty span.
    ''' </summary>
    Private AutoTextError As clsAutoText.clsAutoTextError
    ''' <summary>
    ''' True between a text change and the next formatting pass.
    ''' </summary>
    Private TimerStarted As Boolean = False
    ''' <summary>
    ''' Debounce timer: each change restarts it, so colouring waits until typing pauses for 500 ms.
    ''' </summary>
    Private FormatTimer As New Timer
    ''' <summary>
    ''' Set by PreviewKeyDown when it has taken over a shortcut, so rtfTemplate_KeyPress does not
    ''' push a second undo entry for it.
    ''' </summary>
    Private PreviewHandled As Boolean = False

    ''' <summary>
    ''' DPI the current menu fonts were built for; frm_DpiChanged scales fonts by the ratio of the
    ''' new DPI to this one.
    ''' </summary>
    Private PreviousScalingApplied As Integer

    Public Sub New()
        MyBase.New()
        ' Taken before InitializeComponent so the starting DPI is known before any control exists.
        PreviousScalingApplied = DeviceDpiOf(Me)
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reloads colours, nesting switch, editor font and annotation style from the options; called
    ''' at load and again after the configuration dialog closes.
    ''' </summary>
    Private Sub SetAutoTextLocalColours()

        ' Each colour is stored as one packed ARGB integer and unpacked by Color.FromArgb.
        ColourText = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextText", "00"))
        ColourKeyword = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextKeyword", "00"))
        ColourFunction = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextFunction", "00"))
        ColourAnnotation = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextAnnotation", "00"))
        ColourNest1 = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextFunctionNest1", "00"))
        'Colours will be added for each nest greater than 1
        ColourNest2 = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextFunctionNest2", "00"))
        ColourNest3 = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextFunctionNest3", "00"))
        ColourNest4 = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextFunctionNest4", "00"))
        ' Read here and used in ApplyTextFormatting to choose the colour list.
        UseNesting = Opt.GetBooleanValue("ColourAutoTextFunctionNesting", "00")

        FontAutoTextEditor = Opt.GetStringValue("FontAutoTextEditor", "00")
        FontSizeAutoTextEditor = Opt.GetStringValue("FontSizeAutoTextEditor", "00")
        AnnotationItalic = Opt.GetBooleanValue("AnnotationItalic", "00")
    End Sub

    ''' <summary>
    ''' Stores the window size when the form closes so the next opening can restore it.
    ''' </summary>
    Private Sub frmAutoTextTemplate_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Opt.SaveFormSize(Me, False, True)

    End Sub

    ''' <summary>
    ''' cmdSave.Enabled serves as the unsaved-changes flag, because CheckWhetherEdited enables it
    ''' only while the template differs from its snapshot.
    ''' </summary>
    Private Sub frmAutoTextTemplate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Check for changes

        If cmdSave.Enabled Then
            ' Prompt for confirmation
            If ASMessageBox("Are you sure you want to close this screen without saving the template being edited?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.Cancel Then
                ' Cancelling the close keeps the form open with the edits intact.
                e.Cancel = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Startup order: styling and options first, then the font, then the source types, the template
    ''' list, and finally the template to show.
    ''' </summary>
    Private Sub frmAutoTextTemplate_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Registers frm_DpiChanged so the context menu fonts follow a change of monitor scaling.
        AddDpiHandler(Me, "frm_DpiChanged", "DpiChanged", Me)

        SetAllSubControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        ' Form-wide font and saved size come before the editor's own font, which is set separately
        ' below.
        SetFormFont(Me, ASFont, False)
        Opt.LoadFormSize(Me, False)
        SetIcon(Me)
        SetColours()
        ' Must run before the font lines below, which use FontAutoTextEditor and
        ' FontSizeAutoTextEditor.
        SetAutoTextLocalColours()
        ' Base colour for plain text; ApplyTextFormatting colours keywords, functions and
        ' annotations on top of it.
        rtfTemplate.ForeColor = ColourText
        ' A missing or unparsable font option leaves the default editor font in place.
        Try
            rtfTemplate.Font = New Font(FontAutoTextEditor, Convert.ToSingle(CDec(FontSizeAutoTextEditor)))
        Catch

        End Try
        ' The hidden copy must use the same font, because its RTF, font included, replaces the
        ' editor's content.
        rtfCopy.Font = rtfTemplate.Font

        ' Selecting the current source type here already fires ddlSourceType_SelectedIndexChanged,
        ' which builds the keyword menus and starts a blank template.
        DisplaySourceTypes()
        ' Fills ddlTemplates with the templates for the selected source type, so the main screen's
        ' template can be looked up in the next step.
        DisplayTemplateList(ddlSourceType.SelectedItem.value)
        ' Shows whichever preview control suits the current state of chkRich.
        chkRichProcess()

        ' Check for new template created on main screen - get it chosen in the list if so
        If frmMain.chkAuto.Checked AndAlso frmMain.AutoTextTemplate IsNot Nothing Then
            ' Entries are matched by their display text (ExtendedTitle), so the template picked on
            ' the main screen is the one opened for editing.
            For Each L As ModListboxFunctions.strucListbox In ddlTemplates.Items
                Dim lb As ModListboxFunctions.strucListbox = L
                If lb.data = frmMain.AutoTextTemplate.ExtendedTitle(True) Then
                    ' Setting SelectedItem fires ddlTemplates_SelectedIndexChanged, which loads
                    ' the template.
                    ddlTemplates.SelectedItem = lb
                    Exit For
                End If
            Next

        Else
            ' With no template taken from the main screen, the editor opens empty, ready for a new
            ' one.
            cmdNew.PerformClick()
        End If

        ' Lays the controls out once for the restored window size.
        frmAutoTextTemplate_Resize(Nothing, Nothing)

        ' CheckTimer is attached only here, so a timer started before this point does not reformat
        ' anything until now.
        AddHandler FormatTimer.Tick, AddressOf CheckTimer
        ' Stops the box extending mouse selections to whole words, so a single brace or bracket
        ' can be selected.
        rtfTemplate.AutoWordSelection = False

    End Sub

    ''' <summary>
    ''' Applies the current colour scheme to panels and menus; lblDeveloperMode always gets yellow.
    ''' </summary>
    Private Sub SetColours()

        Me.BackColor = ColourSchemeCurrent.ColourForm
        SplitAutoText.Panel1.BackColor = ColourSchemeCurrent.ColourPanel
        SplitAutoText.Panel2.BackColor = ColourSchemeCurrent.ColourPanel
        PanTitle.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanTemplateList.BackColor = ColourSchemeCurrent.ColourPanel

        lblDeveloperMode.BackColor = Color.Yellow

        ' The context menus are styled on their own with the form font.
        UpdateContextMenuStripColourFont(MnuStyle, Me.Font, False)
        UpdateContextMenuStripColourFont(MnuFunctions, Me.Font, False)

    End Sub

    ''' <summary>
    ''' Fills the source type list with display names and two-digit codes, then selects the main
    ''' screen's current type.
    ''' </summary>
    Private Sub DisplaySourceTypes()

        ddlSourceType.Items.Clear()
        Dim ab As ModListboxFunctions.strucListbox
        ' The same ab is reused for each entry; Items.Add keeps a copy of the structure each time,
        ' so changing ab afterwards does not alter the entries already added.
        ab.Data = "Baptism" : ab.Value = "02" : ddlSourceType.Items.Add(ab)
        ab.Data = "Birth" : ab.Value = "06" : ddlSourceType.Items.Add(ab)
        ab.Data = "Burial" : ab.Value = "05" : ddlSourceType.Items.Add(ab)
        ab.Data = "Census" : ab.Value = "01" : ddlSourceType.Items.Add(ab)
        ab.Data = "Death" : ab.Value = "04" : ddlSourceType.Items.Add(ab)
        ab.Data = "Marriage" : ab.Value = "03" : ddlSourceType.Items.Add(ab)
        ab.Data = "Monumental Inscription" : ab.Value = "08" : ddlSourceType.Items.Add(ab)
        ' Will/Probate ("07") appears only when probate is available.
        If ProbateAvailable Then
            ab.Data = "Will/Probate" : ab.Value = "07" : ddlSourceType.Items.Add(ab)
        End If

        ' Set index to current sourcetype
        For Each ac As ModListboxFunctions.strucListbox In ddlSourceType.Items
            ' CurrentEntryType holds the same two-digit code, for example "01" for Census.
            If ac.Value = CurrentEntryType Then
                ddlSourceType.SelectedItem = ac
                Exit For
            End If
        Next
        ' If the current type is not listed, for example "07" when probate is off, the first entry
        ' (Baptism) is chosen instead.
        If ddlSourceType.SelectedItem Is Nothing Then ddlSourceType.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Parses the editor text against the main screen's current data and shows the result in the
    ''' rich or plain preview, with the parse error, if any, in lnkError.
    ''' </summary>
    Private Sub GeneratePreview()

        ' The parser reads the main screen's fields, so a preview makes sense only when the chosen
        ' type equals the main screen's type.
        If GetChosenSourceType() <> CurrentEntryType Then

            ' Not the same source type eg: currently on Census but previewing template for Death
            If chkRich.Checked Then
                rtfPreview.TextPlain = "Previewing of auto-text templates is not possible as the chosen source above does not match the current source type on the main screen."
            Else
                txtPreview.Text = "Previewing of auto-text templates is not possible as the chosen source above does not match the current source type on the main screen."
            End If
            Exit Sub

        End If

        ' A fresh, empty table and counter are used for every preview so that linked individuals
        ' from earlier runs are not carried over.
        Dim LinkTempIndividuals As New Hashtable
        AutoTextFunctions.LinkTempIndividuals = LinkTempIndividuals
        AutoTextFunctions.LinkTempIndividuals.Clear()
        AutoTextFunctions.LinkTempIndividualsCurrent = 0
        Dim intEventCount As Integer = 0
        ' For Monumental Inscription and Probate, the loop count given to the parser is the number
        ' of individuals on the main screen; for other types it stays 0.
        If CurrentEntryType = "08" Or CurrentEntryType = "07" Then
            ' Is Monumental Inscription/Probate so find the correct no of loops for preview
            If frmMain.conProbateMI.Individuals.Count > 0 Then intEventCount = frmMain.conProbateMI.Individuals.Count
        End If
        If chkRich.Checked Then
            ' The sixth argument is True only for this rich preview and False for the plain one.
            rtfPreview.TextPlain = AutoTextFunctions.ParseTextString(GetChosenSourceType(), rtfTemplate.Text, AutoTextError, False, -1, True, False, False, intEventCount, Nothing)
        Else
            ' Line endings are first folded to LF and then expanded to CRLF, so mixed input such
            ' as "a\r\nb\nc" becomes "a\r\nb\r\nc", which the plain text box shows as three lines.
            txtPreview.Text = AutoTextFunctions.ParseTextString(GetChosenSourceType(), rtfTemplate.Text, AutoTextError, False, -1, False, False, False, intEventCount, Nothing).Replace(ChrW(13) & ChrW(10), Chr(10)).Replace(Chr(10), ChrW(13) & ChrW(10))
        End If

        ' Show errors if any
        If AutoTextError.ErrorCode = 0 Then
            ' ErrorCode 0 means the parse succeeded, so the link is cleared and hidden.
            lnkError.Text = ""
            lnkError.Visible = False
        Else
            ' Clicking the link runs lnkError_LinkClicked, which selects the span reported by the
            ' parser.
            lnkError.Text = AutoTextError.ErrorDescription & ": Click here to highlight this error."
            lnkError.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Lists the templates whose source type, read as a number, equals sourcetype; for example "02"
    ''' and 2 both match Baptism.
    ''' </summary>
    Private Sub DisplayTemplateList(sourcetype As Integer)

        ddlTemplates.Items.Clear()
        Dim ab As ModListboxFunctions.strucListbox
        For Each item As clsAutoText.clsAutoTextTemplate In AutoTextFunctions.AutoTextTemplates
            ' CInt drops the leading zero, so callers may pass a code string such as "02" or an
            ' integer.
            If CInt(item.SourceType) = sourcetype Then
                ab.Data = item.ExtendedTitle(True)
                ' Value holds the template's position in the shared list, which DisplayTemplate
                ' and Save use directly; any removal from the list makes these values stale until
                ' the list is rebuilt.
                ab.Value = AutoTextFunctions.AutoTextTemplates.IndexOf(item)
                ddlTemplates.Items.Add(ab)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs at load, after import, and whenever the user picks another source type; it rebuilds
    ''' everything that depends on the type and discards the template being shown.
    ''' </summary>
    Private Sub ddlSourceType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlSourceType.SelectedIndexChanged

        If ddlSourceType.SelectedIndex > -1 Then
            ' Keyword menus depend on the source type, so they are rebuilt before the insert
            ' button is enabled.
            DisplayKeywordMenus()
            cmdInsertKeyWord.Enabled = True
            DisplayTemplateList(ddlSourceType.SelectedItem.value)
            ' Starts an empty template, because the one shown may belong to another source type.
            cmdNew_Click(Nothing, Nothing)
        Else
            MnuKeywords.Items.Clear()
            cmdInsertKeyWord.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Builds the keyword menu for the chosen source type with up to three levels: keywords without
    ''' a child group become "{KEY}" items, the others become submenus filled from the entries whose
    ''' GroupID equals that child group.
    ''' </summary>
    Private Sub DisplayKeywordMenus()

        MnuKeywords.Items.Clear()
        Dim ChoosenSourceType As String = GetChosenSourceType()
        Dim tsOption As ToolStripMenuItem  ' Items in main menu
        Dim tsSubOption As ToolStripMenuItem  '/// Items in submenu
        Dim tsSub2Option As ToolStripMenuItem  '/// Items in sub-submenu
        For Each item As clsAutoText.classKeyWord In AutoTextFunctions.KeyWordList
            ' Keywords limited to other source types, ASSOCPERSON, IMAGEINFO and any keyword
            ' containing RTF are left out of the menu.
            If item.TopLevel And (item.Sources.Count = 0 Or item.Sources.Contains(ChoosenSourceType)) And
               item.Keyword <> "ASSOCPERSON" And item.Keyword <> "IMAGEINFO" And item.Keyword.Contains("RTF") = False Then
                ' A ChildGroupID of zero or less means there is no submenu, so the item inserts
                ' its keyword directly.
                If item.ChildGroupID <= 0 Then
                    ' Not a submenu item
                    With item
                        ' The braces in the text are what MenuItemClicked inserts, and they are
                        ' also its test for an item that can be inserted.
                        tsOption = MnuKeywords.Items.Add("{" & item.Keyword & "}")
                        AddHandler tsOption.Click, AddressOf MenuItemClicked
                    End With
                Else
                    ' Submenus
                    tsOption = MnuKeywords.Items.Add(item.Keyword)

                    ' Hides the image margin of the submenu each time it opens.
                    AddHandler tsOption.DropDownOpening, AddressOf someToolStripMenuItem_DropDownOpening
                    For Each SubItem As clsAutoText.classKeyWord In AutoTextFunctions.KeyWordList
                        ' Second-level entries also pass through ShowSubMenuItem, which removes
                        ' keyword and field pairs that do not apply to this source type.
                        If SubItem.GroupID = item.ChildGroupID And (SubItem.Sources.Count = 0 Or SubItem.Sources.Contains(ChoosenSourceType)) AndAlso
                            ShowSubMenuItem(ChoosenSourceType, item.Keyword, SubItem.Keyword, "") Then
                            If SubItem.ChildGroupID <= 0 Then
                                ' An entry with an empty keyword stands for the parent itself, so
                                ' it inserts "{KEYPERSON}" rather than "{KEYPERSON.}".
                                If SubItem.Keyword = "" Then
                                    tsSubOption = tsOption.DropDownItems.Add("{" & item.Keyword & "}")
                                Else
                                    tsSubOption = tsOption.DropDownItems.Add("{" & item.Keyword & "." & SubItem.Keyword & "}")
                                End If
                                AddHandler tsSubOption.Click, AddressOf MenuItemClicked
                            Else
                                ' A second-level header that has its own children; like the
                                ' first-level header, it has no click handler.
                                tsSubOption = tsOption.DropDownItems.Add(item.Keyword & "." & SubItem.Keyword)
                                For Each SubSubItem As clsAutoText.classKeyWord In AutoTextFunctions.KeyWordList
                                    ' Third-level entries are filtered only by ShowSubMenuItem,
                                    ' with no Sources check of their own.
                                    If SubSubItem.GroupID = SubItem.ChildGroupID AndAlso ShowSubMenuItem(ChoosenSourceType, item.Keyword, SubItem.Keyword, SubSubItem.Keyword) Then
                                        ' ShowSubMenuItem to handle special cases
                                        If SubSubItem.Keyword = "" Then
                                            tsSub2Option = tsSubOption.DropDownItems.Add("{" & item.Keyword & "." & SubItem.Keyword & "}")
                                        Else
                                            tsSub2Option = tsSubOption.DropDownItems.Add("{" & item.Keyword & "." & SubItem.Keyword & "." & SubSubItem.Keyword & "}")
                                        End If
                                        AddHandler tsSub2Option.Click, AddressOf MenuItemClicked
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            End If
        Next

        ' The loop function is offered only for Monumental Inscription, Probate and Census.
        mnuFunctionLoopRecords.Visible = (ChoosenSourceType = "08" Or ChoosenSourceType = "07" Or ChoosenSourceType = "01")
        tssFunctionLoopRecords.Visible = (ChoosenSourceType = "08" Or ChoosenSourceType = "07" Or ChoosenSourceType = "01")


        ' New menu items take the form font and scheme colours.
        UpdateContextMenuStripColourFont(MnuKeywords, Me.Font, False)

    End Sub

    ''' <summary>
    ''' Returns False for keyword and field combinations that should not be offered for the source
    ''' type; any combination not listed is shown.
    ''' </summary>
    Private Function ShowSubMenuItem(SourceType As String, Keyword As String, SubKey As String, subkey2 As String) As Boolean
        '// Checks for invalid keywords+combinations
        Dim ShowItem As Boolean = True

        ' Joins the two sub-levels so that the prefix checks can test paths such as
        ' "GENDER.FATHERMOTHER".
        If subkey2 <> "" Then SubKey = SubKey & "." & subkey2

        ' And binds tighter than Or, so this branch covers KEYPERSON for every source type and
        ' SPOUSE only for Marriage ("03").
        If Keyword = "KEYPERSON" Or Keyword = "SPOUSE" And SourceType = "03" Then
            If SourceType = "02" Or SourceType = "06" Then  ' Baptism/Birth
                If SubKey.StartsWith("OCCUPATION") Or SubKey.StartsWith("GENDER.FATHERMOTHER") Or SubKey.StartsWith("GENDER.HUSBANDWIFE") Or SubKey.StartsWith("MARITAL") Or SubKey.StartsWith("RELIGION") Or SubKey.StartsWith("DECEASED") Or SubKey.StartsWith("IDENTITY") Then ShowItem = False
            ElseIf SourceType = "03" Or SourceType = "04" Or SourceType = "05" Then  ' Marriage/Death/Burial
                If SubKey.StartsWith("GENDER.FATHERMOTHER") Or SubKey.StartsWith("DECEASED") Then ShowItem = False
            End If
            ' These fields are hidden for the key person and spouse whatever the source type.
            If SubKey.StartsWith("DESCRIPTION") Or SubKey.StartsWith("JUSTNAME") Or SubKey.StartsWith("INFORMATION") Then ShowItem = False
        ElseIf Keyword = "KEYFATHER" Or Keyword = "KEYMOTHER" Or Keyword = "SPOUSEFATHER" Or Keyword = "SPOUSEMOTHER" Or (Keyword = "SPOUSE" And (SourceType = "05" Or SourceType = "04")) Then
            If SourceType = "02" Or SourceType = "06" Then  ' Baptism/Birth
                If SubKey.StartsWith("GENDER.SONDAUGHTER") Or SubKey.StartsWith("GENDER.BOYGIRL") Or SubKey.StartsWith("MARITAL") Or SubKey.StartsWith("RELIGION") Or SubKey.StartsWith("IDENTITY") Then ShowItem = False
            ElseIf SourceType = "03" Then  ' Marriage
                If SubKey.StartsWith("GENDER.BOYGIRL") Or SubKey.StartsWith("RESIDENCE") Or SubKey.StartsWith("MARITAL") Or SubKey.StartsWith("RELIGION") Then ShowItem = False
            ElseIf SourceType = "05" Or SourceType = "04" Then  ' Death/Burial
                If SubKey.StartsWith("GENDER.BOYGIRL") Or SubKey.StartsWith("MARITAL") Or SubKey.StartsWith("RELIGION") Or SubKey.StartsWith("CAUSEOFDEATH") Or SubKey.StartsWith("CAUSECERTIFIED") Or SubKey.StartsWith("DEATH") Then ShowItem = False
            End If
            ' Fields hidden for parents and the spouse on every source type.
            If SubKey.StartsWith("DESCRIPTION") Or SubKey.StartsWith("JUSTNAME") Or SubKey.StartsWith("INFORMATION") Or SubKey.StartsWith("BURIALCREMATION") Then ShowItem = False
        ElseIf Keyword = "INFORMANT" Then
            ' The informant is filtered the same way for all source types.
            If SubKey.StartsWith("DECEASED") Or SubKey.StartsWith("OCCUPATION") Or SubKey.StartsWith("BIRTH") Or SubKey.StartsWith("AGE") Or SubKey.StartsWith("AGE") Or SubKey.StartsWith("CAUSE") Or SubKey.StartsWith("RELIGION") Or SubKey.StartsWith("MARITAL") Or SubKey.StartsWith("BURIALCREMATION") Then ShowItem = False
        End If

        Return ShowItem

    End Function

    Private Sub someToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs)

        ' Removes the empty icon column from the submenu just before it opens.
        DirectCast(DirectCast(sender, ToolStripDropDownItem).DropDown, ToolStripDropDownMenu).ShowImageMargin = False

    End Sub


    Private Sub cmdInsertKeyWord_Click(sender As Object, e As EventArgs) Handles cmdInsertKeyWord.Click

        ' Shows the keyword menu anchored at the button, at an offset equal to the button's size.
        MnuKeywords.Show(cmdInsertKeyWord, cmdInsertKeyWord.Size)

    End Sub

    Private Sub MenuItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        ' Enter keyword

        Dim mnuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' Only entries shown in braces insert text; group headers fall through.
        If mnuItem.Text.ToString.StartsWith("{") Then
            ' Pushed before the text changes so that undo returns to the state before the insert.
            UndoRedo.Push(rtfTemplate, "Insert keyword")
            InsertText(mnuItem.Text)
        End If

    End Sub

    ''' <summary>
    ''' Inserts t at the caret and leaves the caret after it; an existing selection is kept and the
    ''' text goes in at its start.
    ''' </summary>
    Private Sub InsertText(t As String)

        ' Insert text and set caret to end of inserted string
        Dim intPos As Integer = rtfTemplate.SelectionStart
        ' Setting Text replaces the whole content and drops all colouring, and it fires
        ' TextChanged, which updates the edit state and the preview.
        rtfTemplate.Text = rtfTemplate.Text.Insert(intPos, t)
        ' Example: caret at 4 with t = "{AGE}" (length 5) leaves the caret at 9.
        rtfTemplate.SelectionStart = intPos + t.Length
        rtfTemplate.Focus()
        ' Recolours at once instead of waiting for the timer, since setting Text has just cleared
        ' the colours.
        ApplyTextFormatting()

    End Sub

    ''' <summary>
    ''' Clears the list selection and shows an empty template with index -1, so the next save adds a
    ''' new entry.
    ''' </summary>
    Private Sub cmdNew_Click(sender As Object, e As EventArgs) Handles cmdNew.Click

        ddlTemplates.SelectedIndex = -1
        DisplayTemplate(-1)

    End Sub

    ''' <summary>
    ''' Restores the template from its snapshot index, asking first only when something has changed;
    ''' for a new template this means an empty editor.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Cancel any changes and redisplay current Template

        Dim dlgResult As DialogResult = vbOK
        If TemplateEdited() Then
            ' Prompt for confirmation
            dlgResult = ASMessageBox("Are you sure you want to lose your changes to this template?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing)
        End If
        If dlgResult = DialogResult.OK Then
            ' With OriginalTemplateIndex -1 this shows the empty new-template state.
            DisplayTemplate(OriginalTemplateIndex)
        End If

    End Sub

    ''' <summary>
    ''' True when the title, the text or the RTF flag differs from the snapshot taken by
    ''' DisplayTemplate or cmdSave_Click.
    ''' </summary>
    Private Function TemplateEdited() As Boolean
        ' Checks to see whether current template has been edited at all (or if it is new)

        If txtTitle.Text <> OriginalTitle Or rtfTemplate.Text <> OriginalTemplate Or (chkRich.Checked <> OriginalRTF) Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub cmdEdit_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The copy is shown as a new template, so it is stored as a separate entry when saved.
    ''' </summary>
    Private Sub cmdDuplicate_Click(sender As Object, e As EventArgs) Handles cmdDuplicate.Click
        ' Add a copy of selected template

        If ddlTemplates.SelectedIndex > -1 Then
            ' Value is the position in AutoTextFunctions.AutoTextTemplates recorded by
            ' DisplayTemplateList.
            DisplayTemplate(CType(ddlTemplates.SelectedItem, ModListboxFunctions.strucListbox).Value, True)
        End If

    End Sub

    Private Sub ddlTemplates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlTemplates.SelectedIndexChanged

        ' Ignored while IgnoreDDLIndexChange is set and when the selection is cleared to -1.
        If ddlTemplates.SelectedIndex > -1 And Not IgnoreDDLIndexChange Then
            DisplayTemplate(CType(ddlTemplates.SelectedItem, ModListboxFunctions.strucListbox).Value)
        End If

    End Sub

    ''' <summary>
    ''' Loads the template at Index, or an empty one for -1, into the controls, sets the buttons,
    ''' takes new snapshots and formats the text; with Duplicate it turns the loaded template into
    ''' an unsaved copy.
    ''' </summary>
    Private Sub DisplayTemplate(Index As Integer, Optional Duplicate As Boolean = False)
        ' Displays template from list

        ' Stop edit checking until template displayed etc
        CheckForChanges = False

        ' For a new template chkRich is left unchanged, so the new template keeps the current
        ' output type.
        If Index = -1 Then
            txtTitle.Text = ""
            rtfTemplate.Text = ""
            ' The flag stops the selection change from reloading a template while the list is
            ' cleared.
            IgnoreDDLIndexChange = True
            ddlTemplates.SelectedIndex = -1
            IgnoreDDLIndexChange = False
            cmdDuplicate.Enabled = False
            cmdDelete.Enabled = False
            cmdExport.Enabled = True
            cmdImport.Enabled = True
            lblCustom.Visible = False  '/// Remove "[Custom]" label

        Else
            txtTitle.Text = AutoTextFunctions.AutoTextTemplates.Item(Index).Title
            ' Setting Checked fires chkRich_CheckedChanged, which updates the preview; its edit
            ' check does nothing because CheckForChanges is False here.
            chkRich.Checked = AutoTextFunctions.AutoTextTemplates.Item(Index).RTF
            cmdDelete.Enabled = True
            cmdExport.Enabled = False
            cmdImport.Enabled = False
            ' Called before the text is loaded so that the right preview control is visible when
            ' TextChanged builds the preview.
            chkRichProcess()
            rtfTemplate.Text = AutoTextFunctions.AutoTextTemplates.Item(Index).Template
            ' System templates are the built-in ones; the [Custom] label is shown only for user
            ' templates.
            If AutoTextFunctions.AutoTextTemplates.Item(Index).System Then
                lblCustom.Visible = False
            Else
                lblCustom.Visible = True
            End If

        End If

        ' The duplicate is detached from the list and marked new with index -1, so saving adds a
        ' new entry instead of overwriting the source.
        If Duplicate Then
            IgnoreDDLIndexChange = True
            ddlTemplates.SelectedIndex = -1
            IgnoreDDLIndexChange = False
            ' cmdSave_Click treats -1 as an add.
            OriginalTemplateIndex = -1  ' Denote new template (therefore add)
            ' The snapshot below is taken after this prefix, so Save stays disabled until the user
            ' changes the copy further.
            txtTitle.Text = "Copy of " & txtTitle.Text
            ' Select text so it can be easily replaced
            txtTitle.SelectionStart = 0
            ' MaxLength is at least the text length, so the whole title is selected and typing
            ' replaces it.
            txtTitle.SelectionLength = txtTitle.MaxLength
            cmdDuplicate.Enabled = False
            cmdDelete.Enabled = True
            txtTitle.Focus()
            lblCustom.Visible = True  '/// Add "[Custom]" label (duplicate)
        Else
            ' An existing template keeps its position so that saving updates it in place.
            OriginalTemplateIndex = Index
            If Index = -1 Then
                txtTitle.Focus()
            Else
                cmdDuplicate.Enabled = True
                ' Puts the caret at the end of the text, ready for typing.
                rtfTemplate.SelectionStart = rtfTemplate.Text.Length
                rtfTemplate.SelectionLength = 0
                rtfTemplate.Focus()
            End If

        End If

        ' Snapshots taken after all control changes; TemplateEdited compares against these.
        OriginalTitle = txtTitle.Text
        OriginalTemplate = rtfTemplate.Text
        OriginalRTF = chkRich.Checked

        ' Every display starts in the unedited state: list usable, Save and Cancel off, import and
        ' export on.
        SplitAutoText.Enabled = True
        PanTemplateList.Enabled = True
        cmdExport.Enabled = True
        cmdImport.Enabled = True
        cmdSave.Enabled = False
        cmdCancel.Enabled = False
        ' Formats at once rather than after the timer, because loading the text has cleared the
        ' colours.
        ApplyTextFormatting()

        ' Start checking for edits again
        CheckForChanges = True

    End Sub

    ''' <summary>
    ''' Switches the form between editing mode, where the list is locked and Save and Cancel are on,
    ''' and idle mode, based on TemplateEdited; it does nothing while CheckForChanges is off.
    ''' </summary>
    Private Sub CheckWhetherEdited()
        ' Enables save/cancel buttons when edited etc

        If CheckForChanges And TemplateEdited() Then
            ' Locking the list stops the user from switching templates with unsaved changes.
            PanTemplateList.Enabled = False
            cmdSave.Enabled = True
            cmdCancel.Enabled = True
            lblCustom.Visible = True    ' Edited (ie New or built-in) 
            cmdExport.Enabled = False
            cmdImport.Enabled = False
        Else
            PanTemplateList.Enabled = True
            cmdSave.Enabled = False
            cmdCancel.Enabled = False
            cmdExport.Enabled = True
            cmdImport.Enabled = True
            ' When idle, built-in templates lose the [Custom] label, while user, new and
            ' duplicated ones keep it.
            If OriginalTemplateIndex > -1 AndAlso AutoTextFunctions.AutoTextTemplates(OriginalTemplateIndex).System Then
                lblCustom.Visible = False   '/// Remove "[Custom]" label
            Else
                lblCustom.Visible = True    ' Edited (ie New or built-in) 
            End If
        End If

    End Sub

#Region "Formatting Template Text"

    ''' <summary>
    ''' Restarting the timer on every call means formatting runs 500 ms after the last change, not
    ''' after the first.
    ''' </summary>
    Private Sub StartFormatTimer()
        ' Starts timer to format keywords/functions

        TimerStarted = True
        ' Stop before Start resets the interval count that is already running.
        FormatTimer.Stop()
        FormatTimer.Interval = 500
        FormatTimer.Start()

    End Sub

    ''' <summary>
    ''' Timer tick handler: formats once for each started timer and stops it so it does not repeat.
    ''' </summary>
    Private Sub CheckTimer()
        ' Checks to see if formatting has to be applied

        If TimerStarted And Not IgnoreRTFTemplateChange Then
            ' Cleared before formatting, so a text change during formatting can start a new cycle.
            TimerStarted = False
            FormatTimer.Stop()

            ApplyTextFormatting()

        End If

    End Sub

    ''' <summary>
    ''' Runs the cheap steps (edit check and preview) at once and leaves the colouring to the
    ''' debounce timer.
    ''' </summary>
    Private Sub rtfTemplate_TextChanged(sender As Object, e As EventArgs) Handles rtfTemplate.TextChanged
        ' Formats text with keywords etc

        If Not IgnoreRTFTemplateChange Then
            ' Guards against re-entry if the steps below change the text.
            IgnoreRTFTemplateChange = True

            CheckWhetherEdited()
            GeneratePreview()

            IgnoreRTFTemplateChange = False
            ' Started after the guard is cleared, so CheckTimer sees IgnoreRTFTemplateChange as
            ' False.
            StartFormatTimer()

        End If

    End Sub

    ''' <summary>
    ''' Scans the editor text one character at a time and colours keywords in braces, =NAME[
    ''' functions with their % separators and closing ], and {//} annotations up to the line end; it
    ''' works on rtfCopy and then copies the RTF back, keeping caret, selection and scroll position.
    ''' Any exception ends the pass without further action.
    ''' </summary>
    Private Sub ApplyTextFormatting()

        Try
            ' Holds the enclosing functions or keywords while an inner one is open; a ] pops back
            ' to the outer one.
            Dim FunctionStack As New Stack(Of clsFormattingFunction)
            Dim i As Integer = 0
            Dim intKeywordStart As Integer = -1, intFunctionStart As Integer = -1, AnnotationStart As Integer = -1
            Dim FontBold As New Font(rtfCopy.Font, FontStyle.Bold)
            Dim TemplateFunction As clsFormattingFunction = Nothing
            ' Assigning RTF later fires TextChanged; this flag stops that from being taken as a
            ' user edit.
            IgnoreRTFTemplateChange = True

            ' Set up nesting colours
            Dim ColoursForNesting As New List(Of Color)
            ' Index 0 is for top-level functions and 1 to 4 for nested levels; without nesting all
            ' five entries hold ColourFunction.
            ColoursForNesting.Add(ColourFunction)
            ColoursForNesting.Add(IIf(UseNesting, ColourNest1, ColourFunction))
            ColoursForNesting.Add(IIf(UseNesting, ColourNest2, ColourFunction))
            ColoursForNesting.Add(IIf(UseNesting, ColourNest3, ColourFunction))
            ColoursForNesting.Add(IIf(UseNesting, ColourNest4, ColourFunction))
            ' Index into ColoursForNesting; it stays between 0 and 4 because it is only set to 0
            ' or to a value from Mod 4 + 1.
            Dim NestLevel As Integer = 0

            ' Stops painting so the RTF swap and the restored selection do not flicker.
            rtfTemplate.StopRepaint()
            rtfCopy.ForeColor = ColourText
            ' Positions in this string equal positions in rtfCopy, because rtfCopy is given
            ' exactly this text.
            Dim strTemplateText As String = rtfTemplate.Text
            rtfCopy.Text = strTemplateText
            '/// For each character in text check if it's beginning or end of keyword etc
            Do While i <= strTemplateText.Length - 1

                ' Inside an annotation nothing else is parsed; the scan only looks for the end of
                ' the line.
                If AnnotationStart > -1 Then
                    '/// check for end of annotation
                    If strTemplateText.Substring(i, 1) = Chr(10) Then  '/// End of line
                        '/// Apply annotation formatting if necessary

                        rtfCopy.Select(AnnotationStart, i - AnnotationStart + 1)
                        ' The selection runs from the {//} opener through the line feed.
                        rtfCopy.SelectionColor = ColourAnnotation
                        ' Italic is added to the existing style; a selection with mixed fonts
                        ' returns Nothing and is skipped.
                        If AnnotationItalic And rtfCopy.SelectionFont IsNot Nothing Then rtfCopy.SelectionFont = New Font(rtfCopy.SelectionFont.FontFamily, rtfCopy.SelectionFont.Size, rtfCopy.SelectionFont.Style Or FontStyle.Italic)

                        ' Parsing resumes normally on the next line.
                        AnnotationStart = -1
                    End If

                Else

                    ' A single { opens a keyword; a doubled {{ is an escaped brace.
                    If strTemplateText.Substring(i, 1) = "{" Then
                        '/// check for start of keyword
                        If i < strTemplateText.Length - 1 AndAlso
                           strTemplateText.Substring(i + 1, 1) = "{" Then
                            ' Together with the i += 1 at the end of the loop, both braces of the
                            ' pair are skipped.
                            i += 1        ' Ignore next character if its an escape character - ie: there are two { {  characters in a row
                            intKeywordStart = -1
                        Else
                            ' Remembered so the matching } can colour the whole keyword.
                            intKeywordStart = i
                        End If

                    ElseIf strTemplateText.Substring(i, 1) = "}" Then
                        '/// check for end of keyword
                        If i < strTemplateText.Length - 1 AndAlso
                           strTemplateText.Substring(i + 1, 1) = "}" Then
                            i += 1        ' Ignore next character if its an escape character - ie: there are two } } characters in a row
                            intKeywordStart = -1
                        Else
                            If intKeywordStart > -1 Then
                                ' The exact keyword {//} starts an annotation that runs to the end
                                ' of the line.
                                If strTemplateText.Substring(intKeywordStart, i - intKeywordStart + 1) = "{//}" Then
                                    ' Comments
                                    AnnotationStart = intKeywordStart
                                Else
                                    ' Valid keyword being formated - apply colour
                                    rtfCopy.Select(intKeywordStart, i - intKeywordStart + 1)
                                    rtfCopy.SelectionColor = ColourKeyword
                                End If
                            End If
                        End If
                        ' Every } ends both keyword and function tracking, escaped or not.
                        intKeywordStart = -1
                        intFunctionStart = -1
                    ElseIf strTemplateText.Substring(i, 1) = "=" Then
                        '/// check for function start
                        intFunctionStart = i
                    ElseIf strTemplateText.Substring(i, 1) = "[" Then
                        '/// check for start of function/keyword
                        If intKeywordStart = -1 Then
                            '/// function
                            If intFunctionStart > -1 Then
                                '/// function start
                                intKeywordStart = -1
                                ' The text from = up to and including [ is the candidate function
                                ' name, for example "=UPPER[".
                                Dim strTemp As String = strTemplateText.Substring(intFunctionStart, i - intFunctionStart + 1)
                                Dim intTemp As Integer = 0, intTemp2 As Integer = 0, intTemp3 As Integer = 0
                                ' The first output is used as the "is a function" test and the
                                ' second as the argument count.
                                AutoTextFunctions.IdentifyFunction(strTemp, False, intTemp, intTemp2, intTemp3)
                                ' An = followed by something that is not a known function, such as
                                ' a plain equals sign in text, is left uncoloured.
                                If intTemp > 0 Then     '/// Is function
                                    rtfCopy.Select(intFunctionStart, i - intFunctionStart + 1)
                                    ' The colour is picked before NestLevel is updated, so this
                                    ' function gets the level its enclosing functions set: the
                                    ' outer gets index 0 and one nested inside it gets index 1.
                                    rtfCopy.SelectionColor = ColoursForNesting(NestLevel)
                                    If TemplateFunction IsNot Nothing Then
                                        '/// Nested function - so Push current one onto the stack
                                        FunctionStack.Push(TemplateFunction)
                                    End If
                                    '/// Start of new (and most likely nested) function
                                    TemplateFunction = New clsFormattingFunction(intFunctionStart, i - intFunctionStart + 1, intTemp2, ColoursForNesting(NestLevel), False)
                                    ' Example: outer function, empty stack, gives 0 Mod 4 + 1 = 1;
                                    ' a function inside it pushes the outer, giving 1 Mod 4 + 1 =
                                    ' 2; with four on the stack, 4 Mod 4 + 1 wraps back to 1.
                                    NestLevel = FunctionStack.Count Mod 4 + 1
                                End If
                            End If
                            ' Cleared whether or not a function was found, so the next [ is not
                            ' matched to an old =.
                            intFunctionStart = -1
                        Else
                            '/// keyword
                            Dim strTemp As String = strTemplateText.Substring(intKeywordStart, i - intKeywordStart + 1)
                            rtfCopy.Select(intKeywordStart, i - intKeywordStart + 1)
                            rtfCopy.SelectionColor = ColourKeyword
                            If TemplateFunction IsNot Nothing Then
                                '/// Nested function - so Push current one onto the stack
                                FunctionStack.Push(TemplateFunction)
                            End If
                            Dim intArgs As Integer = 0
                            ' {CELL[ takes two arguments, so one % inside it is coloured; other
                            ' bracketed keywords colour none.
                            If strTemp = "{CELL[" Then intArgs = 2
                            ' Has no start position of its own; at its ] the scan goes back to
                            ' looking for the keyword's closing }.
                            TemplateFunction = New clsFormattingFunction(-1, -1, intArgs, ColourKeyword, True)

                            ' Cleared so the next [ is not taken as part of this keyword.
                            intKeywordStart = -1
                        End If

                    ElseIf strTemplateText.Substring(i, 1) = "%" Then
                        If TemplateFunction IsNot Nothing Then
                            ' Only separators for the open function are coloured, and no more than
                            ' ArgumentCount - 1 of them; for example =IF[a%b%c] with three
                            ' arguments colours two.
                            If TemplateFunction.ArgumentPos.Count < TemplateFunction.ArgumentCount - 1 Then
                                '/// function argument
                                TemplateFunction.ArgumentPos.Add(i)
                                rtfCopy.Select(i, 1)
                                rtfCopy.SelectionColor = TemplateFunction.TextColour
                            End If
                        End If
                    ElseIf strTemplateText.Substring(i, 1) = "]" Then

                        ' A ] with nothing open is ordinary text and stays uncoloured.
                        If TemplateFunction IsNot Nothing Then
                            If TemplateFunction.InKeyword Then
                                '/// end of keyword
                                intKeywordStart = i
                            Else
                                '/// end of function
                                TemplateFunction.FunctionEnd = i
                                rtfCopy.Select(i, 1)
                                rtfCopy.SelectionColor = TemplateFunction.TextColour
                            End If

                            ' Closing an inner item brings back the enclosing one so that its
                            ' separators and its own ] are handled.
                            If FunctionStack.Count > 0 Then
                                '// Nested function - Pop old function off stack
                                TemplateFunction = FunctionStack.Pop
                                If TemplateFunction.InKeyword Then
                                    ' Resumes colouring the outer keyword just after the inner ].
                                    intKeywordStart = i + 1
                                Else
                                    ' Restores the outer function's start so that a later [ can
                                    ' still be matched to it.
                                    intFunctionStart = TemplateFunction.FunctionStart

                                    NestLevel = FunctionStack.Count Mod 4 + 1
                                End If
                            Else
                                ' Nothing is open any more, so the next function starts at the top
                                ' nesting level.
                                TemplateFunction = Nothing
                                intFunctionStart = -1
                                NestLevel = 0
                            End If

                        End If
                    End If
                End If
                i += 1
            Loop

            ' An annotation on the last line has no line feed, so it is coloured here through the
            ' end of the text.
            If AnnotationStart > -1 Then
                '/// Apply annotation formatting if necessary
                rtfCopy.Select(AnnotationStart, i - AnnotationStart + 1)
                rtfCopy.SelectionColor = ColourAnnotation
                If AnnotationItalic And rtfCopy.SelectionFont IsNot Nothing Then rtfCopy.SelectionFont = New Font(rtfCopy.SelectionFont.FontFamily, rtfCopy.SelectionFont.Size, rtfCopy.SelectionFont.Style Or FontStyle.Italic)
                AnnotationStart = -1
            End If

            ' Caret, selection and scroll are saved because replacing the RTF resets them.
            Dim CaretPos, SelLen As Integer, VScroll, HScroll As Object
            CaretPos = rtfTemplate.SelectionStart
            SelLen = rtfTemplate.SelectionLength
            VScroll = rtfTemplate.VScrollPos
            HScroll = rtfTemplate.HScrollPos
            ' Mono's rich text box adds a line and drops an unescaped brace each time its RTF is
            ' copied, which would change the template: there the text keeps its plain colours.
            If Not RunningOnMono Then rtfTemplate.Rtf = rtfCopy.Rtf

            ' Restores the user's caret and selection; the text is unchanged, so the old positions
            ' are still valid.
            rtfTemplate.Select(CaretPos, SelLen)
            rtfTemplate.VScrollPos = VScroll
            rtfTemplate.HScrollPos = HScroll

            rtfTemplate.StartRepaint()

            ' Re-enables the TextChanged handling only after the RTF swap is done.
            IgnoreRTFTemplateChange = False
        Catch ex As Exception

        End Try

    End Sub

#End Region

    Private Sub txtTitle_TextChanged(sender As Object, e As EventArgs) Handles txtTitle.TextChanged
        ' Changed title - show save/cancel

        CheckWhetherEdited()

    End Sub

    ''' <summary>
    ''' Returns the chosen type as a two-digit code; a one-character value such as "2" becomes "02".
    ''' </summary>
    Private Function GetChosenSourceType() As String
        Dim ChosenSourceTypex As String = CType(ddlSourceType.SelectedItem, ModListboxFunctions.strucListbox).Value.ToString
        If ChosenSourceTypex.Length = 1 Then ChosenSourceTypex = "0" & ChosenSourceTypex
        Return ChosenSourceTypex

    End Function

    ''' <summary>
    ''' Validates the title, refuses duplicates, updates or adds the template, writes the XML, then
    ''' rebuilds the list and takes new snapshots.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

        ' A blank or spaces-only title is refused.
        If txtTitle.Text.Trim = "" Then
            ASMessageBox("You must enter a title for this template", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        ' Used for the duplicate check and for new templates; an existing template keeps its
        ' stored source type.
        Dim ChosenSourceType As String = GetChosenSourceType()
        ' Check for duplicate titles
        For Each item As clsAutoText.clsAutoTextTemplate In AutoTextFunctions.AutoTextTemplates
            ' A duplicate is a non-system template with the same title ignoring case, the same RTF
            ' flag and the same source type, other than the one being edited, so built-in titles
            ' can be reused.
            If item.Title.ToLower = txtTitle.Text.Trim.ToLower And item.RTF = chkRich.Checked And item.SourceType = ChosenSourceType And Not item.System AndAlso AutoTextFunctions.AutoTextTemplates.IndexOf(item) <> OriginalTemplateIndex Then
                ' Duplicate found - omit save
                ASMessageBox("An existing template for this source type already has that title.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If
        Next

        Dim XMLItem As clsAutoText.clsAutoTextTemplate

        ' Only user templates are overwritten; editing a built-in one, like a new or duplicated
        ' template, adds a separate custom entry.
        If OriginalTemplateIndex > -1 AndAlso
             Not AutoTextFunctions.AutoTextTemplates.Item(OriginalTemplateIndex).System Then
            ' Existing    
            XMLItem = AutoTextFunctions.AutoTextTemplates(OriginalTemplateIndex)
            XMLItem.Save = True
            XMLItem.Modified = True
            ' Keeps the old title alongside the new one before it is replaced.
            XMLItem.TitlePrevious = XMLItem.Title
            XMLItem.Title = txtTitle.Text.Trim
            ' Trailing spaces and blank lines are dropped from the stored text.
            XMLItem.Template = rtfTemplate.Text.TrimEnd
            XMLItem.RTF = chkRich.Checked
            AutoTextFunctions.AutoTextTemplates(OriginalTemplateIndex) = XMLItem

        Else
            ' New
            XMLItem = New clsAutoText.clsAutoTextTemplate
            XMLItem.Save = True
            XMLItem.Modified = True
            XMLItem.TitlePrevious = txtTitle.Text.Trim
            XMLItem.Title = txtTitle.Text.Trim
            XMLItem.Template = rtfTemplate.Text.TrimEnd
            XMLItem.SourceType = ChosenSourceType
            XMLItem.RTF = chkRich.Checked
            XMLItem.System = False
            ' Its position becomes the snapshot index, so a later save of the same template
            ' updates it in place.
            AutoTextFunctions.AutoTextTemplates.Add(XMLItem)
            OriginalTemplateIndex = AutoTextFunctions.AutoTextTemplates.IndexOf(XMLItem)

        End If

        ' A user template that shares its identity with a built-in one is flagged as a modified
        ' system template.
        If AutoTextFunctions.SystemVersionExists(XMLItem) Then
            XMLItem.ModifiedSystem = True   ' Modified system version

        Else
            XMLItem.ModifiedSystem = False

        End If


        ' Save to XML

        AutoTextFunctions.SaveorLoadAutoTextXML(True, False, "", False)

        ' Finish
        IgnoreDDLIndexChange = True
        ' Rebuilt with the guard set so that reselecting the saved item does not reload it and
        ' undo the edit state.
        DisplayTemplateList(ChosenSourceType)
        ' Display (new/existing) template now saved
        For Each SourceType As ModListboxFunctions.strucListbox In ddlTemplates.Items
            ' Finds the saved entry by its position in the shared list.
            If SourceType.Value = OriginalTemplateIndex Then
                ddlTemplates.SelectedItem = SourceType
                Exit For
            End If
        Next

        ' Snapshots now match the controls, so TemplateEdited is False until the next change.
        OriginalTitle = txtTitle.Text
        OriginalTemplate = rtfTemplate.Text
        OriginalRTF = chkRich.Checked
        cmdSave.Enabled = False
        cmdCancel.Enabled = False
        cmdDelete.Enabled = True
        cmdExport.Enabled = True
        cmdImport.Enabled = True
        PanTemplateList.Enabled = True
        IgnoreDDLIndexChange = False

    End Sub

    ''' <summary>
    ''' Deletes the template being shown if it is a user template; built-in templates are refused
    ''' with a message.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click

        If OriginalTemplateIndex > -1 Then
            If AutoTextFunctions.AutoTextTemplates(OriginalTemplateIndex).System Then
                ' Can't delete system templates
                ASMessageBox("You can't delete Templates that are built-in to Ancestral Sources. However, there are options to control whether these templates are shown on the main screen.", "Ancestral Sources",
                             MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If

            ' Prompt for confirmation
            If ASMessageBox("Are you sure you want to delete this template?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = DialogResult.OK Then

                ' Removing shifts the positions of later templates, so the list is rebuilt below
                ' to get fresh Values.
                AutoTextFunctions.AutoTextTemplates.RemoveAt(OriginalTemplateIndex)
                AutoTextFunctions.SaveorLoadAutoTextXML(True, False, "", False)

                ' The rebuild must not trigger a template load through the selection change.
                IgnoreDDLIndexChange = True
                DisplayTemplateList(ddlSourceType.SelectedItem.value)
                IgnoreDDLIndexChange = False
                ' No template is selected after deletion, so nothing refers to the removed
                ' position.
                OriginalTemplateIndex = -1
                ddlTemplates.SelectedIndex = -1
                CheckForChanges = False

                cmdExport.Enabled = True
                cmdImport.Enabled = True

                ' Ends in the empty new-template state.
                cmdNew.PerformClick()
            End If

        End If

    End Sub


#Region "Insert Functions"

    Private Sub cmdInsertFunction_Click(sender As Object, e As EventArgs) Handles cmdInsertFunction.Click

        ' Shows the functions menu anchored at the button, at an offset equal to the button's
        ' size.
        MnuFunctions.Show(cmdInsertFunction, cmdInsertFunction.Size)

    End Sub

    ''' <summary>
    ''' Inserts a function skeleton matching the menu text; each % in the skeleton separates
    ''' arguments, so "=IF[%%]" has three argument slots.
    ''' </summary>
    Private Sub mnuFunctions_Click(sender As Object, e As EventArgs) Handles _
        mnuFunctionIF.Click, mnuFunctionUPPER.Click, mnuFunctionLOWER.Click, mnuFunctionTITLE.Click,
        mnuFunctionEQUALS.Click, mnuFunctionEQUALSNOT.Click, mnuFunctionAND.Click, mnuFunctionOr.Click,
        mnuFunctionNot.Click, mnuFunctionContains.Click, mnuFunctionStartsWith.Click, mnuFunctionEndsWith.Click, mnuFunctionAdd.Click, mnuFunctionSub.Click, mnuFunctionMult.Click, mnuFunctionDiv.Click, mnuFunctionTITLEF.Click,
       mnuFunctionWordNum.Click, mnuFunctionWordNumOrd.Click, mnuFunctionCommaindex.Click, mnuFunctionLoopRecords.Click, mnuFunctionSet.Click, mnuFunctionGet.Click, mnuFunctionMin.Click, mnuFunctionMax.Click,
       mnuFunctionTRIM.Click, mnuFunctionLTRIM.Click, mnuFunctionRTRIM.Click, mnuFunctionRelation.Click, mnuFunctionLinkInd.Click
        '/// insert function selected


        Dim mnuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' One undo entry is pushed per insertion, before the text changes.
        UndoRedo.Push(rtfTemplate, "Insert function")

        ' Prefixes are tested in order, so longer names that start with a shorter one must come
        ' first.
        If mnuItem.Text.StartsWith("=IF") Then
            InsertText("=IF[%%]")
        ElseIf mnuItem.Text.StartsWith("=UPPER") Then
            InsertText("=UPPER[]")
        ElseIf mnuItem.Text.StartsWith("=LOWER") Then
            InsertText("=LOWER[]")
        ElseIf mnuItem.Text.StartsWith("=TITLEF") Then
            ' =TITLEF is tested before =TITLE, which would also match it.
            InsertText("=TITLEF[]")
        ElseIf mnuItem.Text.StartsWith("=TITLE") Then
            InsertText("=TITLE[]")
        ElseIf mnuItem.Text.StartsWith("=EQUALSNOT") Then
            ' =EQUALSNOT is tested before =EQUALS for the same reason.
            InsertText("=EQUALSNOT[%]")
        ElseIf mnuItem.Text.StartsWith("=EQUALS") Then
            InsertText("=EQUALS[%]")
        ElseIf mnuItem.Text.StartsWith("=AND") Then
            InsertText("=AND[%]")
        ElseIf mnuItem.Text.StartsWith("=OR") Then
            InsertText("=OR[%]")
        ElseIf mnuItem.Text.StartsWith("=NOT") Then
            InsertText("=NOT[]")
        ElseIf mnuItem.Text.StartsWith("=CONTAINS") Then
            InsertText("=CONTAINS[%]")
        ElseIf mnuItem.Text.StartsWith("=STARTSWITH") Then
            InsertText("=STARTSWITH[%]")
        ElseIf mnuItem.Text.StartsWith("=ENDSWITH") Then
            InsertText("=ENDSWITH[%]")
        ElseIf mnuItem.Text.StartsWith("=ADD") Then
            InsertText("=ADD[%]")
        ElseIf mnuItem.Text.StartsWith("=SUB") Then
            InsertText("=SUB[%]")
        ElseIf mnuItem.Text.StartsWith("=MULT") Then
            InsertText("=MULT[%]")
        ElseIf mnuItem.Text.StartsWith("=DIV") Then
            InsertText("=DIV[%]")
        ElseIf mnuItem.Text.StartsWith("=WORDNUMORD") Then
            ' =WORDNUMORD is tested before =WORDNUM for the same reason.
            InsertText("=WORDNUMORD[%]")
        ElseIf mnuItem.Text.StartsWith("=WORDNUM") Then
            InsertText("=WORDNUM[%]")
        ElseIf mnuItem.Text.StartsWith("=COMMAINDEX") Then
            InsertText("=COMMAINDEX[%]")
        ElseIf mnuItem.Text.StartsWith("=LOOP") Then
            ' LOOP has four argument slots, separated by three %.
            InsertText("=LOOP[%%%]")
        ElseIf mnuItem.Text.StartsWith("=GET") Then
            InsertText("=GET[]")
        ElseIf mnuItem.Text.StartsWith("=SET") Then
            InsertText("=SET[%]")
        ElseIf mnuItem.Text.StartsWith("=MIN") Then
            InsertText("=MIN[%]")
        ElseIf mnuItem.Text.StartsWith("=MAX") Then
            InsertText("=MAX[%]")
        ElseIf mnuItem.Text.StartsWith("=TRIM") Then
            InsertText("=TRIM[]")
        ElseIf mnuItem.Text.StartsWith("=LTRIM") Then
            InsertText("=LTRIM[]")
        ElseIf mnuItem.Text.StartsWith("=RTRIM") Then
            InsertText("=RTRIM[]")
        ElseIf mnuItem.Text.StartsWith("=RELATION") Then
            InsertText("=RELATION[%]")
        ElseIf mnuItem.Text.StartsWith("=LINKIND") Then
            InsertText("=LINKIND[%]")
        End If

    End Sub

#End Region

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click

        ' Opens the help topic for this screen.
        ShowHelp("180", HelpNavigator.Topic, True)

    End Sub

    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Handle for all screens so that F1 is always help

        If e.KeyCode = Keys.F1 Then
            ' F1 anywhere on the form opens the same topic.
            cmdHelp_Click(sender, Nothing)
        End If

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' A change of output type counts as an edit and changes which preview is shown, so the preview
    ''' is rebuilt.
    ''' </summary>
    Private Sub chkRich_CheckedChanged(sender As Object, e As EventArgs) Handles chkRich.CheckedChanged
        ' Show/hide RTF previewing

        CheckWhetherEdited()
        chkRichProcess()
        GeneratePreview()

    End Sub

    ''' <summary>
    ''' Shows the rich or the plain preview, and the style button only for rich output; the rich
    ''' preview gets the default font from the options.
    ''' </summary>
    Private Sub chkRichProcess()

        rtfPreview.Visible = chkRich.Checked
        txtPreview.Visible = Not chkRich.Checked
        cmdInsertStyle.Visible = chkRich.Checked
        If rtfPreview.Visible Then
            Dim fnt As Font
            ' Font name and size come from the options; the size string is converted to a whole
            ' number of points.
            fnt = New Font(Opt.GetStringValue("RTFDefaultFont", "00"), CType(Opt.GetStringValue("RTFDefaultFontSize", "00"), Integer), GraphicsUnit.Point)
            rtfPreview.FontRTF = fnt
            rtfPreview.ControlActivated()
        End If

    End Sub

    Private Sub lnkError_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkError.LinkClicked
        ' Highlight any errors that occur

        If AutoTextError.ErrorCode > 0 Then
            ' Selects the span of the error reported by the last preview.
            rtfTemplate.SelectionStart = AutoTextError.StartPos
            rtfTemplate.SelectionLength = AutoTextError.ErrorLength
            rtfTemplate.Focus()
        End If

    End Sub

#Region "Insert Styles"
    Private Sub cmdInsertStyle_Click(sender As Object, e As EventArgs) Handles cmdInsertStyle.Click

        ' Shows the style menu anchored at the button, at an offset equal to the button's size.
        MnuStyle.Show(cmdInsertStyle, cmdInsertStyle.Size)

    End Sub

    ''' <summary>
    ''' Style menu items insert their own text, so what the menu shows is what goes into the
    ''' template.
    ''' </summary>
    Private Sub mnuStyle_Click(sender As Object, e As EventArgs) Handles MnuStyleRTFTitle.Click, MnuStyleRTFTitleOff.Click, MnuStyleRTFHead.Click, MnuStyleRTFHeadOff.Click, MnuStyleRTFNormal.Click, MnuStyleRTFNormalOff.Click, MnuStyleRTFWidth1.Click, MnuStyleRTFWidth2.Click, MnuStyleRTFWidth3.Click, MnuStyleRTFWidth4.Click, MnuStyleRTFWidth5.Click, MnuStyleRTFWidth6.Click, MnuStyleRTFWidth7.Click, MnuStyleRTFWidth8.Click, MnuStyleRTFWidth9.Click, MnuStyleRTFWidth10.Click
        '/// insert function selected

        Dim mnuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        UndoRedo.Push(rtfTemplate, "Insert style keyword")
        ' Inserted as one string, so a single undo step removes it.
        InsertText(mnuItem.Text)

    End Sub

    Private Sub mnuStyleFunction_Click(sender As Object, e As EventArgs) Handles MnuStyleLinkInd.Click

        UndoRedo.Push(rtfTemplate, "Insert Linked Individual")
        ' Same text as the =LINKIND entry in the functions menu.
        InsertText("=LINKIND[%]")

    End Sub

    ''' <summary>
    ''' Inserts a ready-made table block of four columns and two empty rows for rich templates.
    ''' </summary>
    Private Sub MnuTableStructure_Click(sender As Object, e As EventArgs) Handles MnuTableStructure.Click

        UndoRedo.Push(rtfTemplate, "Insert Table")

        ' The width list goes inside a quoted attribute, with | between widths.
        Dim x As String = "<table="""
        x = x & "{RTF-WIDTH7}|" ' Table will automatically spread cell widths within this boundary.
        x = x & "{RTF-WIDTH7}|" ' Each width splits the total table width into x number of equal columns
        x = x & "{RTF-WIDTH7}|" ' i.e. {RTF-WIDTH5} would turn it into a thin 5 column table
        x = x & "{RTF-WIDTH7}"  ' Best to use WIDTH7 for a full page width 4 column table. ie: 4 - {RTF-WIDTH7}|
        x = x & """>" & vbNewLine

        ' Add cells. Leave means cell is blank. | means new cell starts.
        '  If a cell starts a line, it must have a | at the start of the line
        x = x & "<row> | | | </row>" & vbNewLine
        x = x & "<row> | | | </row>" & vbNewLine

        ' End table
        x = x & "</table>" & vbNewLine

        ' Inserted in one call after the single undo push, so undo removes the whole table.
        InsertText(x)

    End Sub

#End Region

#Region "Developer Mode"

    ''' <summary>
    ''' In debug mode, clicking the list panel or the label toggles the developer label.
    ''' </summary>
    Private Sub PanTemplateList_Click(sender As Object, e As EventArgs) Handles PanTemplateList.Click, lblDeveloperMode.Click

        ' Developer Mode
        If DebugMode Then lblDeveloperMode.Visible = Not lblDeveloperMode.Visible


    End Sub

#End Region

    ''' <summary>
    ''' Opens the import and export dialog in export mode as a modal child of this form.
    ''' </summary>
    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click

        ' Export Templates
        Dim x As New frmCensusCreatorImportExport
        x.Owner = Me
        ChangeStartUpPositionIfNecessary(x, Me)
        ' This overload takes the import or export mode.
        x.ShowDialog(EnumTemplateImportExportType.ExportAutotext)
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        x.Dispose()

    End Sub

    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click

        ' Import Templates
        Dim x As New frmCensusCreatorImportExport
        x.Owner = Me
        ChangeStartUpPositionIfNecessary(x, Me)
        x.ShowDialog(EnumTemplateImportExportType.ImportAutotext)
        x.Dispose()
        ' Imports may add templates, so the keyword menus and list are rebuilt and an empty
        ' template is shown.
        ddlSourceType_SelectedIndexChanged(Nothing, Nothing)

    End Sub

#Region "Resize"

    Private Sub SplitAutoText_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitAutoText.SplitterMoved
        ' Moving the splitter changes both panels, so the same layout code runs.
        frmAutoTextTemplate_Resize(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Right-aligns the buttons in the editor panel, lets the editor fill the space to their left,
    ''' and lets both previews fill the preview panel.
    ''' </summary>
    Private Sub frmAutoTextTemplate_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Gap in pixels between the buttons and the panel edge and between the editor and the
        ' buttons.
        Dim i As Integer = 5

        ' Example: panel width 600 and button width 100 put the buttons at 600 - 5 - 100 = 495.
        cmdInsertKeyWord.Left = SplitAutoText.Panel1.Width - i - cmdInsertKeyWord.Width
        cmdInsertFunction.Left = cmdInsertKeyWord.Left
        cmdInsertStyle.Left = cmdInsertKeyWord.Left
        cmdConfig.Left = cmdInsertKeyWord.Left

        ' The editor ends 5 pixels before the buttons, so it never covers them.
        rtfTemplate.Width = cmdInsertKeyWord.Left - i - rtfTemplate.Left
        rtfTemplate.Height = SplitAutoText.Panel1.Height - rtfTemplate.Top - 10
        rtfPreview.Width = SplitAutoText.Panel2.Width - rtfPreview.Left - 10
        rtfPreview.Height = SplitAutoText.Panel2.Height - rtfPreview.Top - 10
        txtPreview.Width = SplitAutoText.Panel2.Width - txtPreview.Left - 10
        txtPreview.Height = SplitAutoText.Panel2.Height - txtPreview.Top - 10

    End Sub

#End Region

#Region "Undo/Redo"

    ''' <summary>
    ''' Takes over clipboard, undo and select-all shortcuts before the editor handles them, pushing
    ''' undo entries where the text changes.
    ''' </summary>
    Private Sub rtfTemplate_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles rtfTemplate.PreviewKeyDown
        Dim PasteKeyPressed As Boolean
        Dim InsertKeyPressed As Boolean

        ' Modifiers must be exactly Control, so Ctrl+Shift+V goes to the second branch.
        PasteKeyPressed = (e.Modifiers = Keys.Control) AndAlso (e.KeyCode = Keys.V)
        InsertKeyPressed = (e.Modifiers = Keys.Shift) AndAlso (e.KeyCode = Keys.Insert)
        ' Both paste shortcuts paste plain Unicode text only, so formatting from the clipboard
        ' never enters the template.
        If PasteKeyPressed OrElse InsertKeyPressed Then
            ' Paste
            PreviewHandled = True
            UndoRedo.Push(rtfTemplate, "Paste text")
            ' Undo is pushed first, so one undo removes the whole paste.
            rtfTemplate.Paste(DataFormats.GetFormat(DataFormats.UnicodeText))
            e.IsInputKey = False

        ElseIf e.KeyCode = Keys.V And e.Modifiers = (Keys.Shift Or Keys.Control) Then
            ' Paste Special
            PreviewHandled = True
            UndoRedo.Push(rtfTemplate, "Paste text")
            rtfTemplate.Paste(DataFormats.GetFormat(DataFormats.UnicodeText))
            e.IsInputKey = False

        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.Z Then
            ' Undo
            PreviewHandled = True
            ' The undo call takes the current RTF, caret and selection and returns the state to
            ' restore in the same three variables.
            If UndoRedo.CanUndo Then
                Dim s As String = rtfTemplate.Rtf
                Dim CaretPos, SelLen, VScroll As Integer
                CaretPos = rtfTemplate.SelectionStart
                SelLen = rtfTemplate.SelectionLength
                VScroll = rtfTemplate.VScrollPos
                ' Restores from the undo stack's saved RTF rather than retyping text.
                UndoRedo.Undo(s, CaretPos, SelLen)
                rtfTemplate.StopRepaint()
                ' Finally restarts painting even if setting the RTF fails.
                Try
                    rtfTemplate.Rtf = s
                    rtfTemplate.Select(CaretPos, SelLen)
                    rtfTemplate.VScrollPos = VScroll
                Finally
                    rtfTemplate.StartRepaint()
                End Try
            End If
            ' Marks the key as not an input key for the editor.
            e.IsInputKey = False

        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.Y Then
            ' Redo
            PreviewHandled = True
            ' Mirrors the undo branch, using the redo side of the stack.
            If UndoRedo.CanRedo Then
                Dim s As String = rtfTemplate.Rtf
                Dim CaretPos, SelLen, VScroll As Integer
                CaretPos = rtfTemplate.SelectionStart
                SelLen = rtfTemplate.SelectionLength
                VScroll = rtfTemplate.VScrollPos
                UndoRedo.Redo(s, CaretPos, SelLen)
                rtfTemplate.StopRepaint()
                Try
                    rtfTemplate.Rtf = s
                    rtfTemplate.Select(CaretPos, SelLen)
                    rtfTemplate.VScrollPos = VScroll
                Finally
                    rtfTemplate.StartRepaint()
                End Try
            End If
            e.IsInputKey = False

        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.C Then
            ' Copy
            PreviewHandled = True
            ' Copying does not change the text, so no undo entry is pushed.
            rtfTemplate.Copy()
            e.IsInputKey = False

        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.X Then
            ' Cut
            PreviewHandled = True
            ' The state is pushed before the cut so that undo brings the removed text back.
            UndoRedo.Push(rtfTemplate, "Cut text")
            rtfTemplate.Cut()
            e.IsInputKey = False

        ElseIf e.Modifiers = Keys.Control And e.KeyCode = Keys.A Then
            ' Select All
            PreviewHandled = True
            rtfTemplate.SelectAll()
            e.IsInputKey = False

        Else
            ' Any other key lets rtfTemplate_KeyPress push an undo entry as usual.
            PreviewHandled = False
        End If

    End Sub

#End Region

    ''' <summary>
    ''' After the configuration dialog closes, colours and fonts are reloaded and the text is
    ''' recoloured with them.
    ''' </summary>
    Private Sub cmdConfig_Click(sender As Object, e As EventArgs) Handles cmdConfig.Click

        Dim x As frmAutoTextConfig = ShowDialogForm(Of frmAutoTextConfig)(Me, True, False, DialogResult.Ignore)
        ' Reloads the options the dialog may have changed.
        SetAutoTextLocalColours()
        rtfTemplate.ForeColor = ColourText
        Try
            rtfTemplate.Font = New Font(FontAutoTextEditor, Convert.ToSingle(CDec(FontSizeAutoTextEditor)))
            ' Kept inside the Try so the copy changes font only when the editor did.
            rtfCopy.Font = rtfTemplate.Font
        Catch

        End Try
        ' Recolours at once so the new colours and font show without waiting for an edit.
        ApplyTextFormatting()

    End Sub

    Private Sub rtfTemplate_KeyUp(sender As Object, e As KeyEventArgs) Handles rtfTemplate.KeyUp
    End Sub

    ''' <summary>
    ''' Backspace and Delete are recorded here; neither is recorded by KeyPress, which skips
    ''' backspace and gets no event for Delete.
    ''' </summary>
    Private Sub rtfTemplate_KeyDown(sender As Object, e As KeyEventArgs) Handles rtfTemplate.KeyDown

        ' Record for undo/redo
        If e.KeyCode = Keys.Back OrElse
           e.KeyCode = Keys.Delete Then
            ' One entry is pushed for each key press, so undo steps back one deleted character at
            ' a time.
            UndoRedo.Push(rtfTemplate, "Edit")
        End If

    End Sub

    ''' <summary>
    ''' Records typed characters unless PreviewKeyDown has already handled the shortcut that
    ''' produced them.
    ''' </summary>
    Private Sub rtfTemplate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles rtfTemplate.KeyPress
        ' Record for undo/redo
        If Not PreviewHandled Then
            ' Character 8 is backspace, which KeyDown has already recorded.
            If AscW(e.KeyChar) <> 8 Then
                ' Ignore backspace
                UndoRedo.Push(rtfTemplate, "Edit")
            End If
        End If

    End Sub

#Region "Scaling"

    ''' <summary>
    ''' When the form moves to a screen with different scaling, the context menus get a font scaled
    ''' by the DPI ratio.
    ''' </summary>
    Private Sub frm_DpiChanged(sender As Object, e As DpiChangedEventArgs)

        '/// Scaling changed - alter fonts
        If PreviousScalingApplied <> Me.DeviceDpi Then
            ' Example: moving from 96 to 144 DPI with a 9 pt font gives 9 × 144 / 96 = 13.5 pt.
            Dim tempfont As Font = New Font(Me.Font.FontFamily, Me.Font.Size * (Me.DeviceDpi / PreviousScalingApplied), Me.Font.Style, GraphicsUnit.Point, CType(Me.Font.GdiCharSet, Byte))
            ' Stored so the next change is scaled from this DPI, not from the starting one.
            PreviousScalingApplied = Me.DeviceDpi
            '//Set all sub-menu fonts to new scaling etc
            UpdateContextMenuStripColourFont(MnuKeywords, tempfont, False)
            UpdateContextMenuStripColourFont(MnuFunctions, tempfont, False)
            UpdateContextMenuStripColourFont(MnuStyle, tempfont, False)

        End If
    End Sub

#End Region

End Class
