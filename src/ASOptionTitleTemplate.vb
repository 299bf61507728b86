''' <summary>
''' A title-template editor control: it holds a template string with {KEYWORD} placeholders, a
''' keyword menu for inserting them, and a live example line. Setting Type is the entry point. It
''' picks the group caption and a two-digit source code, then rebuilds the keyword menu filtered for
''' that code. Choosing a braced menu entry inserts it at the caret, and every text change, typed or
''' inserted, re-renders the example through AutoTextFunctions.ParseTitle using the same source
''' code. Layout is recomputed on resize, font change, DPI change and load.
''' </summary>
Public Class ASOptionTitleTemplate
    ''' <summary>
    ''' Starts as 0 (CensusImageTitle), but the caption, source code and menu are only applied once
    ''' the Type setter runs, so the keyword menu stays empty until Type is assigned.
    ''' </summary>
    Private _Type As EnumType
    ''' <summary>
    ''' Two-digit record code shared by the keyword filter and the example parser; "01" matches the
    ''' Census cases in the Type setter.
    ''' </summary>
    Private _SourceType As String = "01"

    ''' <summary>
    ''' Members without an explicit value take the previous value plus one, so DeathMethod1 is 10
    ''' and DeathMethod2 is 11 because DeathImageTitle is 9. Inserting a member between implicitly
    ''' numbered ones renumbers every implicit member after it.
    ''' </summary>
    Enum EnumType
        ''' <summary>
        ''' Census members run 0, 1, 2 implicitly.
        ''' </summary>
        CensusImageTitle
        CensusMethod1
        CensusMethod2
        CensusMethod1Short = 21
        CensusMethod2Short = 22
        BaptismImageTitle = 5
        BaptismMethod1 = 3
        BaptismMethod2 = 4
        BaptismMethod1Short = 23
        BaptismMethod2Short = 24
        MarriageImageTitle = 8
        MarriageMethod1 = 6
        MarriageMethod2 = 7
        MarriageMethod1Short = 26
        MarriageMethod2Short = 27
        DeathImageTitle = 9
        DeathMethod1
        DeathMethod2
        DeathMethod1Short = 30
        DeathMethod2Short = 31
        BurialImageTitle = 12
        BurialMethod1
        BurialMethod2
        BurialMethod1Short = 33
        BurialMethod2Short = 34
        BirthImageTitle = 15
        BirthMethod1
        BirthMethod2
        BirthMethod1Short = 36
        BirthMethod2Short = 37
        MIImageTitle = 18
        MIMethod1
        MIMethod2
        MIMethod1Short = 38
        MIMethod2Short = 39
        ''' <summary>
        ''' ProbateMethod1 and ProbateMethod2 follow as 51 and 52.
        ''' </summary>
        ProbateImageTitle = 50
        ProbateMethod1
        ProbateMethod2
        ProbateMethod1Short = 53
        ProbateMethod2Short = 54

    End Enum

    Public Property Type() As EnumType
        Get
            Return _Type
        End Get
        Set(ByVal value As EnumType)
            _Type = value
            ' Each record kind maps to one source code: Census 01, Baptism 02, Marriage 03, Death
            ' 04, Burial 05, Birth 06, Will/Probate 07, M.I. 08. Probate and M.I. do not follow
            ' declaration order. A value matching no case leaves the previous caption and code in
            ' place.
            Select Case value
                Case EnumType.CensusImageTitle
                    GrpTitle.Text = "Census Image/Media Record Title Template"
                    _SourceType = "01"
                Case EnumType.CensusMethod1
                    GrpTitle.Text = "Census Method 1 Source Title Template"
                    _SourceType = "01"
                Case EnumType.CensusMethod2
                    GrpTitle.Text = "Census Method 2 Source Title Template"
                    _SourceType = "01"
                Case EnumType.CensusMethod1Short
                    GrpTitle.Text = "Census Method 1 Short Title Template"
                    _SourceType = "01"
                Case EnumType.CensusMethod2Short
                    GrpTitle.Text = "Census Method 2 Short Title Template"
                    _SourceType = "01"

                Case EnumType.BaptismMethod1
                    GrpTitle.Text = "Baptism Method 1 Source Title Template"
                    _SourceType = "02"
                Case EnumType.BaptismMethod2
                    GrpTitle.Text = "Baptism Method 2 Source Title Template"
                    _SourceType = "02"
                Case EnumType.BaptismMethod1Short
                    GrpTitle.Text = "Baptism Method 1 Short Title Template"
                    _SourceType = "02"
                Case EnumType.BaptismMethod2Short
                    GrpTitle.Text = "Baptism Method 2 Short Title Template"
                    _SourceType = "02"
                Case EnumType.BaptismImageTitle
                    GrpTitle.Text = "Baptism Image/Media Record Title Template"
                    _SourceType = "02"

                Case EnumType.MarriageMethod1
                    GrpTitle.Text = "Marriage Method 1 Source Title Template"
                    _SourceType = "03"
                Case EnumType.MarriageMethod2
                    GrpTitle.Text = "Marriage Method 2 Source Title Template"
                    _SourceType = "03"
                Case EnumType.MarriageMethod1Short
                    GrpTitle.Text = "Marriage Method 1 Short Title Template"
                    _SourceType = "03"
                Case EnumType.MarriageMethod2Short
                    GrpTitle.Text = "Marriage Method 2 Short Title Template"
                    _SourceType = "03"
                Case EnumType.MarriageImageTitle
                    GrpTitle.Text = "Marriage Image/Media Record Title Template"
                    _SourceType = "03"

                Case EnumType.DeathImageTitle
                    GrpTitle.Text = "Death Image/Media Record Title Template"
                    _SourceType = "04"
                Case EnumType.DeathMethod1
                    GrpTitle.Text = "Death Method 1 Source Title Template"
                    _SourceType = "04"
                Case EnumType.DeathMethod2
                    GrpTitle.Text = "Death Method 2 Source Title Template"
                    _SourceType = "04"
                Case EnumType.DeathMethod1Short
                    GrpTitle.Text = "Death Method 1 Short Title Template"
                    _SourceType = "04"
                Case EnumType.DeathMethod2Short
                    GrpTitle.Text = "Death Method 2 Short Title Template"
                    _SourceType = "04"

                Case EnumType.BurialImageTitle
                    GrpTitle.Text = "Burial Image/Media Record Title Template"
                    _SourceType = "05"
                Case EnumType.BurialMethod1
                    GrpTitle.Text = "Burial Method 1 Source Title Template"
                    _SourceType = "05"
                Case EnumType.BurialMethod2
                    GrpTitle.Text = "Burial Method 2 Source Title Template"
                    _SourceType = "05"
                Case EnumType.BurialMethod1Short
                    GrpTitle.Text = "Burial Method 1 Short Title Template"
                    _SourceType = "05"
                Case EnumType.BurialMethod2Short
                    GrpTitle.Text = "Burial Method 2 Short Title Template"
                    _SourceType = "05"

                Case EnumType.BirthImageTitle
                    GrpTitle.Text = "Birth Image/Media Record Title Template"
                    _SourceType = "06"
                Case EnumType.BirthMethod1
                    GrpTitle.Text = "Birth Method 1 Source Title Template"
                    _SourceType = "06"
                Case EnumType.BirthMethod2
                    GrpTitle.Text = "Birth Method 2 Source Title Template"
                    _SourceType = "06"
                Case EnumType.BirthMethod1Short
                    GrpTitle.Text = "Birth Method 1 Short Title Template"
                    _SourceType = "06"
                Case EnumType.BirthMethod2Short
                    GrpTitle.Text = "Birth Method 2 Short Title Template"
                    _SourceType = "06"

                Case EnumType.MIImageTitle
                    GrpTitle.Text = "M.I. Image/Media Record Title Template"
                    _SourceType = "08"
                Case EnumType.MIMethod1
                    GrpTitle.Text = "M.I. Method 1 Source Title Template"
                    _SourceType = "08"
                Case EnumType.MIMethod2
                    GrpTitle.Text = "M.I. Method 2 Source Title Template"
                    _SourceType = "08"
                Case EnumType.MIMethod1Short
                    GrpTitle.Text = "M.I. Method 1 Short Title Template"
                    _SourceType = "08"
                Case EnumType.MIMethod2Short
                    GrpTitle.Text = "M.I. Method 2 Short Title Template"
                    _SourceType = "08"

                Case EnumType.ProbateImageTitle
                    GrpTitle.Text = "Will/Probate Image/Media Record Title Template"
                    _SourceType = "07"
                Case EnumType.ProbateMethod1
                    GrpTitle.Text = "Will/Probate Method 1 Source Title Template"
                    _SourceType = "07"
                Case EnumType.ProbateMethod2
                    GrpTitle.Text = "Will/Probate Method 2 Source Title Template"
                    _SourceType = "07"
                Case EnumType.ProbateMethod1Short
                    GrpTitle.Text = "Will/Probate Method 1 Short Title Template"
                    _SourceType = "07"
                Case EnumType.ProbateMethod2Short
                    GrpTitle.Text = "Will/Probate Method 2 Short Title Template"
                    _SourceType = "07"
            End Select
            ' Must come after the caption is set, because DisplayKeywordMenus reads GrpTitle.Text
            ' to decide whether the template is an image/media title.
            DisplayKeywordMenus(_SourceType)
        End Set
    End Property
    Public Property Value() As String
        Get
            ' Returns the trimmed text, while the setter stores it untrimmed, so leading or
            ' trailing spaces survive in the box but not in what callers read.
            Return txtTemplate.Text.Trim
        End Get
        Set(ByVal value As String)
            ' Assigning Text raises TextChanged, so setting Value also refreshes the example line.
            txtTemplate.Text = value
        End Set
    End Property
    Private Sub txtTemplate_TextChanged(sender As Object, e As EventArgs) Handles txtTemplate.TextChanged
        ' Works on a copy, so the substitutions below change only the preview and never the
        ' template itself.
        Dim ExampleByFormat As String = txtTemplate.Text
        ' Image/media title templates get a visible placeholder for {IMAGEINFO} so the preview
        ' shows where that text will go. The match is case-sensitive, so other casings reach the
        ' parser unchanged.
        If GrpTitle.Text.ToLower.Contains("image/media record title") Then ExampleByFormat = ExampleByFormat.Replace("{IMAGEINFO}", "Optional image info goes here")
        ' Ampersands are doubled so the label shows them literally instead of treating them as
        ' mnemonic prefixes. For example, "A & B" becomes "A && B". If AutoTextFunctions is
        ' Nothing the label keeps its previous text.
        If AutoTextFunctions IsNot Nothing Then LabExample.Text = "Example: " & Replace(CStr(AutoTextFunctions.ParseTitle(_SourceType, ExampleByFormat, True)), "&", "&&")
    End Sub

    Private Sub cmdKeyFlatButtonWord_Click(sender As Object, e As EventArgs) Handles cmdKeyFlatButtonWord.Click
        ' Opens the menu at the button's right edge, level with its top.
        MnuKeywords.Show(cmdKeyFlatButtonWord, New Point(cmdKeyFlatButtonWord.Width, 0))
    End Sub

    ''' <summary>
    ''' Builds up to three menu levels from KeyWordList. A top-level keyword with no child group
    ''' becomes a clickable "{KW}" entry. One with a child group becomes a submenu whose header has
    ''' no braces, filled from the keywords whose GroupID equals its ChildGroupID. Only braced
    ''' entries get a Click handler.
    ''' </summary>
    Private Sub DisplayKeywordMenus(SourceType As String)
        Dim ImageTitle As Boolean = False
        ' Uses the caption set by the Type setter, so it depends on that caption text.
        If GrpTitle.Text.ToLower.Contains("image/media record title") Then ImageTitle = True
        If AutoTextFunctions IsNot Nothing Then
            ' Clearing first means each Type change rebuilds the menu from scratch for the new
            ' source code.
            MnuKeywords.Items.Clear()
            For Each KW As clsAutoText.classKeyWord In AutoTextFunctions.KeyWordList
                ' A top-level entry needs all of these: it is a title keyword, it is top level,
                ' its Sources list is empty (any record kind) or contains this code, and it is not
                ' ASSOCPERSON.
                If KW.TitleKeyword And KW.TopLevel() And (KW.Sources.Count = 0 Or KW.Sources.Contains(SourceType)) And KW.Keyword <> "ASSOCPERSON" Then

                    If (SourceType = "05" Or SourceType = "04") And KW.Keyword = "SPOUSE" Then
                        'No spouse for burial or death data
                    ElseIf Not ImageTitle And KW.Keyword = "IMAGEINFO" Then
                        'No image info
                    Else
                        Dim MenuItem As ToolStripMenuItem
                        ' A ChildGroupID of zero or less marks a leaf.
                        If KW.ChildGroupID <= 0 Then
                            MenuItem = DirectCast(MnuKeywords.Items.Add("{" & KW.Keyword & "}"), ToolStripMenuItem)
                            AddHandler MenuItem.Click, AddressOf MenuItemClicked
                        Else

                            MenuItem = DirectCast(MnuKeywords.Items.Add(KW.Keyword), ToolStripMenuItem)
                            ' Only top-level submenus get this handler, so only their drop-downs
                            ' lose the image margin.
                            AddHandler MenuItem.DropDownOpening, AddressOf someToolStripMenuItem_DropDownOpening
                            For Each KW2 As clsAutoText.classKeyWord In AutoTextFunctions.KeyWordList
                                ' Second-level keywords are filtered by title flag, group and
                                ' Sources like the top level, then passed through ShowSubMenuItem.
                                If KW2.TitleKeyword And KW2.GroupID = KW.ChildGroupID And (KW2.Sources.Count = 0 Or KW2.Sources.Contains(SourceType)) Then
                                    If ShowSubMenuItem(SourceType, KW.Keyword, KW2.Keyword) Then
                                        Dim MenuItem2 As ToolStripMenuItem
                                        If KW2.ChildGroupID <= 0 Then
                                            ' An empty child keyword stands for the parent itself,
                                            ' so it inserts "{KW}". Otherwise the parts are
                                            ' dotted, for example KEYPERSON with NAME gives
                                            ' "{KEYPERSON.NAME}".
                                            If KW2.Keyword = "" Then
                                                MenuItem2 = DirectCast(MenuItem.DropDownItems.Add("{" & KW.Keyword & "}"), ToolStripMenuItem)
                                            Else
                                                MenuItem2 = DirectCast(MenuItem.DropDownItems.Add("{" & KW.Keyword & "." & KW2.Keyword & "}"), ToolStripMenuItem)
                                            End If
                                            AddHandler MenuItem2.Click, AddressOf MenuItemClicked
                                        Else
                                            ' A second-level keyword with its own child group
                                            ' becomes a further submenu with an unbraced header
                                            ' and no Click handler.
                                            MenuItem2 = DirectCast(MenuItem.DropDownItems.Add(KW.Keyword & "." & KW2.Keyword), ToolStripMenuItem)
                                            For Each KW3 As clsAutoText.classKeyWord In AutoTextFunctions.KeyWordList
                                                ' Third-level keywords are filtered only by group
                                                ' membership and ShowSubMenuItem, not by
                                                ' TitleKeyword or Sources.
                                                If (KW3.GroupID = KW2.ChildGroupID AndAlso ShowSubMenuItem(SourceType, KW.Keyword, KW2.Keyword, KW3.Keyword)) Then
                                                    Dim MenuItem3 As ToolStripMenuItem
                                                    ' As at the second level, an empty keyword inserts
                                                    ' the two-part name, and a non-empty one gives three
                                                    ' parts such as "{KW.SUB.SUBSUB}".
                                                    If KW3.Keyword = "" Then
                                                        MenuItem3 = DirectCast(MenuItem2.DropDownItems.Add("{" & KW.Keyword & "." & KW2.Keyword & "}"), ToolStripMenuItem)
                                                    Else
                                                        MenuItem3 = DirectCast(MenuItem2.DropDownItems.Add("{" & KW.Keyword & "." & KW2.Keyword & "." & KW3.Keyword & "}"), ToolStripMenuItem)
                                                    End If
                                                    MenuItem3.ForeColor = ColourSchemeCurrent.ColourText
                                                    AddHandler MenuItem3.Click, AddressOf MenuItemClicked
                                                End If
                                            Next

                                        End If
                                        MenuItem2.ForeColor = ColourSchemeCurrent.ColourText
                                    End If
                                End If
                            Next
                        End If
                        MenuItem.ForeColor = ColourSchemeCurrent.ColourText
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns True unless a person keyword, for the given source code, matches a hidden prefix.
    ''' KEYPERSON and SPOUSE lose occupation and some gender forms for baptism and birth, and
    ''' birthplace for marriage. The parents lose birth, age and child-gender forms for 02, 03 and
    ''' 06, plus residence for 03. Other keywords and codes are always shown.
    ''' </summary>
    Private Function ShowSubMenuItem(SourceType As String, Keyword As String, SubKey As String, Optional subkey2 As String = "") As Boolean
        Dim ShowMenu As Boolean = True
        ' Joining the third level with a dot lets two-part prefixes match. For example, SubKey
        ' GENDER with subkey2 FATHERMOTHER becomes "GENDER.FATHERMOTHER", which is hidden for
        ' KEYPERSON on "02".
        If subkey2 <> "" Then SubKey = SubKey & "." & subkey2
        If Keyword = "KEYPERSON" Or Keyword = "SPOUSE" Then
            If SourceType = "02" Or SourceType = "06" Then
                ' These are prefix tests, so "OCCUPATION" also hides any sub-keyword beginning
                ' with that text, including its dotted children.
                If SubKey.StartsWith("OCCUPATION") Or
                SubKey.StartsWith("GENDER.FATHERMOTHER") Or
                SubKey.StartsWith("GENDER.HUSBANDWIFE") Then
                    ShowMenu = False
                End If

            ElseIf SourceType = "03" Then
                If SubKey.StartsWith("BIRTHPLACE") Or
                SubKey.StartsWith("GENDER.FATHERMOTHER") Then
                    ShowMenu = False
                End If
            End If
        ElseIf Keyword = "KEYFATHER" Or Keyword = "KEYMOTHER" Or Keyword = "SPOUSEFATHER" Or Keyword = "SPOUSEMOTHER" Then
            If SourceType = "02" Or SourceType = "06" Then
                If SubKey.StartsWith("BIRTHDATE") Or
                SubKey.StartsWith("BIRTHPLACE") Or
                SubKey.StartsWith("AGE") Or
                SubKey.StartsWith("GENDER.SONDAUGHTER") Or
                SubKey.StartsWith("GENDER.BOYGIRL") Then
                    ShowMenu = False
                End If

            ElseIf SourceType = "03" Then
                If SubKey.StartsWith("BIRTHDATE") Or
                SubKey.StartsWith("RESIDENCE") Or
                SubKey.StartsWith("BIRTHPLACE") Or
                SubKey.StartsWith("AGE") Or
                SubKey.StartsWith("GENDER.SONDAUGHTER") Or
                SubKey.StartsWith("GENDER.BOYGIRL") Then
                    ShowMenu = False
                End If
            End If
        End If
        Return ShowMenu
    End Function

    Private Sub someToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs)
        Dim MyMenuItem As ToolStripDropDownItem = DirectCast(sender, ToolStripDropDownItem)
        Dim MyDropDown As ToolStripDropDownMenu = DirectCast(MyMenuItem.DropDown, ToolStripDropDownMenu)
        ' Hides the left image column, since these entries carry no images.
        MyDropDown.ShowImageMargin = False
    End Sub

    Private Sub MenuItemClicked(sender As Object, e As EventArgs)
        Dim MenuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' The brace test separates insertable entries from submenu headers.
        If MenuItem.Text.ToString.StartsWith("{") Then
            InsertText(MenuItem.Text)
        End If
    End Sub

    ''' <summary>
    ''' Inserts at the caret. Any selected text is kept rather than replaced, because the split uses
    ''' SelectionStart alone.
    ''' </summary>
    Private Sub InsertText(t As String)
        ' Saved first because assigning Text resets the selection.
        Dim CurrentPosition As Integer = txtTemplate.SelectionStart
        txtTemplate.Text = txtTemplate.Text.Substring(0, txtTemplate.SelectionStart) + t + txtTemplate.Text.Substring(txtTemplate.SelectionStart, txtTemplate.Text.Length - txtTemplate.SelectionStart)
        ' Places the caret just after the inserted text. For example, text "AB" with the caret at
        ' 1 and t "{X}" gives "A{X}B" with the caret at 4. The Text assignment above has already
        ' raised TextChanged, so the example is refreshed.
        txtTemplate.SelectionStart = CurrentPosition + Len(t)
        txtTemplate.SelectionLength = 0
        ' Returns focus to the box, since clicking the menu took it away.
        txtTemplate.Focus()
    End Sub
    ''' <summary>
    ''' Public and handling both Resize and FontChanged so it can also serve as the DPI handler
    ''' registered in Load. The group fills the whole control.
    ''' </summary>
    Public Sub ASOptionTitleTemplate_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        GrpTitle.Left = 0
        GrpTitle.Top = 0
        GrpTitle.Width = Me.Width
        GrpTitle.Height = Me.Height
        ' The button must be placed first, because the text box is then sized to stop 3 pixels
        ' before it.
        Lanlevo_Sources_Functions.SetControlLocationRightAligned(cmdKeyFlatButtonWord, 4)
        Lanlevo_Sources_Functions.SetControlSizeToRightBeforeOtherControl(txtTemplate, cmdKeyFlatButtonWord, 3)
        Lanlevo_Sources_Functions.SetControlSizeToRight(LabExample, 4)
        ' The example label is stretched to the right and bottom edges with a 4-pixel margin, so
        ' it takes the remaining area.
        Lanlevo_Sources_Functions.SetControlSizeToBottom(LabExample, 4)
    End Sub

    Private Sub ASOptionTitleTemplate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Names the resize handler as a string, so renaming ASOptionTitleTemplate_Resize requires
        ' changing this argument too.
        AddDpiHandler(Me, "ASOptionTitleTemplate_Resize", "DpiChangedAfterParent", Me)
        ' Styles the keyword menu with the parent form's font, and only when ASFont is set.
        If ASFont IsNot Nothing Then Lanlevo_Sources_Functions.UpdateContextMenuStripColourFont(MnuKeywords, Me.ParentForm.Font, False)
        ' Runs the layout once so the controls are positioned before the first resize event.
        ASOptionTitleTemplate_Resize(Nothing, Nothing)
    End Sub
End Class
