Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Xml
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.IO.Compression

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Templated Source Preview"
#Region "Census Template Editor"

    Private Sub MenCensusTemplateEditor_Click(sender As System.Object, e As System.EventArgs) Handles MenCensusTemplateEditor.Click 'VERIFIED
        Dim CurrentCountry As String = ""
        Dim CurrentYear As String = ""
        Dim CurrentRecordtype As String = ""
        Dim PreviousCensus As clsCensus = Nothing

        ' The current record type, country and year are captured only for census entries ("01")
        ' that already have a census. Otherwise empty strings go to the dialog.
        If CurrentEntryType = "01" Then
            If (CurrentCensus IsNot Nothing) Then
                'otherwise it goes first time around
                CurrentCountry = CurrentCensus.Country
                CurrentYear = CurrentCensus.Year
                CurrentRecordtype = CurrentCensus.RecordType
                PreviousCensus = CurrentCensus
            End If
        End If

        Dim FCC As New AncestralSources.frmCensusCreator
        ChangeStartUpPositionIfNecessary(FCC, Me)
        FCC.StartPosition = FormStartPosition.WindowsDefaultLocation

        ' These two calls bracket the modal dialog and must stay paired around it.
        ImageViewerVisibleCheckBefore()
        FCC.ShowDialog(CurrentCountry, CurrentYear, CurrentRecordtype)
        ImageViewerVisibleCheckAfter()

        ' The index is reset so the country list is treated as having no previous selection when
        ' the date panel is redisplayed.
        PrevDDLCountryIndex = -1

        DisplayCensusDatePanel()
        ' Regions made in the dialog are added to the region list, which keeps its selection. Mono's
        ' Items.Clear in DisplayCensusDatePanel raises no SelectedIndexChanged, so the record type's
        ' handler, which builds the list, sees its old index again and does not run.
        If ddlRecordType.SelectedIndex <> -1 Then
            For Each Country As String In CensusSettings.AllCountries(ddlRecordType.SelectedItem)
                If Not DDLCensusCountries.Items.Contains(Country) Then DDLCensusCountries.Items.Add(Country)
            Next
        End If
        ErrEntryDate.SetError(txtcensusdate, "")

        'If the record type has changed then update this on the main census panel
        If CurrentRecordtype <> "" Then
            'The record type could have been edited
            If ddlRecordType.Items.Contains(CurrentRecordtype) Then
                ddlRecordType.SelectedItem = CurrentRecordtype
                Dim rcdtypeidx = ddlRecordType.SelectedIndex
                If CurrentCountry <> "" Then
                    PrevDDLCountryIndex = -1 'because we need to reload the countries list from xml as it might interfere with the current list
                    If (DDLCensusCountries.Items.Contains(CurrentCountry) = True) Then
                        DDLCensusCountries.SelectedItem = CurrentCountry
                        ' The remembered index is set to the restored selection so the two stay in
                        ' step.
                        PrevDDLCountryIndex = DDLCensusCountries.SelectedIndex

                        If CurrentYear <> "" Then
                            If (DDLCensusYear.Items.Contains(CurrentYear) = True) Then
                                DDLCensusYear.SelectedItem = CurrentYear
                                ' The handler is called with Nothing for both arguments, so it
                                ' must not use sender or e.
                                txtcensusdate_LostFocus(Nothing, Nothing) 'call LostFocus event as it will set the current census too
                            Else
                                'clear the drop down and the census year selection
                                PrevDDLCensusYear = ""
                                DDLCensusYear.SelectedIndex = -1
                                CurrentCensus = Nothing
                                txtcensusdate.Text = ""
                            End If
                        End If
                    Else
                        'clear the drop down and the census year selection
                        PrevDDLCensusYear = ""
                        DDLCensusYear.SelectedIndex = -1
                        CurrentCensus = Nothing
                        txtcensusdate.Text = ""
                    End If
                End If
            Else
                'clear the drop down and the census year selection
                PrevDDLCensusYear = ""
                DDLCensusYear.SelectedIndex = -1
                CurrentCensus = Nothing
                txtcensusdate.Text = ""
            End If
        End If

        If FCC.MainScreenCensusChanged = True Then
            'update census grid if necessary.
            'No need to readjust rowheight as the following call to displaycensus readjusts it to the current value as does the importscreen
            If CurrentCensus IsNot Nothing Then
                'refetch the current census as it could have changed
                CurrentCensus = CensusSettings.FindCensus(CurrentRecordtype, CurrentCountry, CurrentYear)
                If PreviousCensus.CensusDate <> CurrentCensus.CensusDate Then
                    txtcensusdate.Text = CurrentCensus.CensusDate
                End If
            End If

            'census grid
            If GrdCensus IsNot Nothing Then
                If GrdCensus.ColumnCount > 0 Then
                    If GrdCensus.RowCount > 0 Then
                        ASMessageBox("The template for this census has been edited and therefore the census grid will be cleared", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)

                        ' Rows, individuals and the focus index are cleared together so the
                        ' individual list stays in step with the grid rows.
                        GrdCensus.Rows.Clear()
                        CensusIndividuals.Clear()
                        FocusIndividual = -1
                        ChkFocusIndividual.Checked = True
                        EnableDisableSelectIndividualButton()

                    End If
                    ' Columns are cleared even when there are no rows, because the edited template
                    ' may define different columns. They are rebuilt only when a census is
                    ' current; otherwise the grid is left with no columns.
                    GrdCensus.Columns.Clear()

                    If CurrentCensus IsNot Nothing Then
                        Call DisplayCensusGrid(CurrentCensus) 'VERIFIED
                    End If
                End If
            End If
        End If
        ' A form shown modally is not disposed when it closes, so it is released here, after its
        ' MainScreenCensusChanged flag has been read.
        FCC.Dispose()
    End Sub

#End Region

#Region "Enabling and disabling source text region"
    Private Sub EnableDisableRTFSourceText(ByVal Initialise As Boolean) 'VERIFIED
        'Called when
        'Sub Load
        'Img_for_updating


        If RTFModeOn = True Then

            ' The plain box is hidden before the rich box is shown, so the two are never visible
            ' together.
            txtSourceText.Visible = False 'notice this line has moved
            Dim SourceTextFont As Font
            ' RTFDefaultFontSize must hold a whole number as text, because CInt throws on anything
            ' else. The same rule applies wherever this font is built.
            SourceTextFont = New Font(Opt.GetStringValue("RTFDefaultFont", "00"), CInt(Opt.GetStringValue("RTFDefaultFontSize", "00")), System.Drawing.GraphicsUnit.Point)
            Me.rtfSource.FontRTF = SourceTextFont
            ' The rich text is cleared only on initialisation. Applying an options change passes
            ' False so the existing text is kept.
            If Initialise = True Then
                Me.rtfSource.TextPlain = ""
            End If
            Me.rtfSource.Visible = True
            Me.rtfSource.ControlActivated()
        Else
            txtSourceText.Visible = True 'notice this line has moved
            Me.rtfSource.Visible = False
        End If
    End Sub

    Private Sub EnableDisableRTFSourceNote() 'VERIFIED
        'Called when
        'Sub Load
        'MenOptions click cross applicaiton event
        Dim S As Stopwatch = Stopwatch.StartNew()

        If RTFModeOn = True Then

            txtSourceNote.Visible = False
            Dim SourceNoteFont As Font
            SourceNoteFont = New Font(Opt.GetStringValue("RTFDefaultFont", "00"), CInt(Opt.GetStringValue("RTFDefaultFontSize", "00")), System.Drawing.GraphicsUnit.Point)
            Me.rtfNote.FontRTF = SourceNoteFont
            Me.rtfNote.Visible = True
            Me.rtfNote.ControlActivated()
        Else
            txtSourceNote.Visible = True
            Me.rtfNote.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Only trailing whitespace is removed; leading whitespace is kept. An empty box gives an empty
    ''' string.
    ''' </summary>
    Public Function GetSourceText() As String 'VERIFIED non-displayable text is removed on a different sub (Originally supposed to be in this one but it must always be called
        ' with a TrimEnd so I've done it there on the original call Ah yes IndividualExitFocus
        Dim SourceText As String

        If RTFModeOn = True Then
            SourceText = rtfSource.TextPlain.TrimEnd
        Else
            SourceText = txtSourceText.Text.TrimEnd
        End If
        Return SourceText
    End Function

    Public Function GetSourceNote() As String 'VERIFIED
        Dim SourceNote As String

        If RTFModeOn = True Then
            SourceNote = rtfNote.TextPlain.TrimEnd
        Else
            SourceNote = txtSourceNote.Text.TrimEnd
        End If
        Return SourceNote
    End Function

    Public Sub SetSourceText(ByVal newtext As String, Optional ByVal ForceRichText As Boolean = False) 'VERIFIED
        'if new version of fh then rtfmode and therefore use substracted from enabledisablertftext
        'if old version then resets the rtfbox so that rtftext will not work
        'Clear sourcetext
        'Set rtftext rearrange old version of fh apostrophe carriage returns
        'Line break code is found at the start of fillSource

        If ForceRichText = True Then

            'this is only called when the user deleted either the sourcetext or sourcenote and then in FillSourcecombo there is another line of code which should call this function without ForceRichText
            'the d1 example is in the next if statement.
            If rtfSource.Visible = False Then
                rtfSource.Visible = True
                txtSourceText.Visible = False
                ' This sets the form-wide mode, not just this box. GetSourceText, GetSourceNote
                ' and SetSourceNote all switch to the rich text boxes from now on.
                RTFModeOn = True
            End If
            'can't exit here because we need to test the note
        Else
            'This should stop multiple clearing and/or filling of the box
            If rtfSource.Visible <> RTFModeOn Then
                rtfSource.Visible = RTFModeOn
                txtSourceText.Visible = Not RTFModeOn
            End If
        End If

        ' Only the box matching RTFModeOn is written. The hidden box keeps whatever text it held
        ' before.
        If RTFModeOn Then
            rtfSource.TextPlain = newtext
        Else
            txtSourceText.Text = newtext
        End If
    End Sub

    Public Sub SetSourceNote(ByVal newtext As String, Optional ByVal ForceRichText As Boolean = False) 'VERIFIED
        'if new version of fh then rtfmode and therefore use substracted from enabledisablertftext
        'if old version then resets the rtfbox so that rtftext will not work
        'Clear sourcetext
        'Set rtftext rearrange old version of fh apostrophe carriage returns

        If ForceRichText = True Then
            'this is only called when the user deleted either the sourcetext or sourcenote and then in FillSourcecombo there is another line of code which should call this function without ForceRichText
            'the d1 example is in the next if statement.
            If rtfNote.Visible = False Then
                rtfNote.Visible = True
                txtSourceNote.Visible = False
                RTFModeOn = True
            End If
            'can't exit here because we need to test the text
        Else
            'This should stop multiple clearing and/or filling of the box
            If rtfNote.Visible <> RTFModeOn Then
                rtfNote.Visible = RTFModeOn
                txtSourceNote.Visible = Not RTFModeOn
            End If
        End If


        If RTFModeOn Then
            rtfNote.TextPlain = newtext
        Else
            txtSourceNote.Text = newtext
        End If
    End Sub

    Private Sub EnableDisableSourceNote() 'VERIFIED
        'Call procedures that need updating only once
        If CurrentEntryType = "10" OrElse (Opt.GetIntegerValue("Method", CurrentEntryType) = ESourceTitleMethod.eMethodTemplate And Opt.GetBooleanValue("Method1DisplaySourceNote", CurrentEntryType) = True) Then
            If SpltSourceTextNote.Panel2.Enabled = False Then
                SpltSourceTextNote.Panel2.Enabled = True
                SpltSourceTextNote.Panel2Collapsed = False
            End If
            EnableDisableRTFSourceNote()
            ' The splitter handler is called with Nothing arguments in both branches so the layout
            ' is recalculated after the panel is collapsed or expanded.
            SpltSourceTextNote_SplitterMoved(Nothing, Nothing) 'move splitter first
        Else
            If SpltSourceTextNote.Panel2.Enabled = True Then
                SpltSourceTextNote.Panel2.Enabled = False
                SpltSourceTextNote.Panel2Collapsed = True
            End If
            SpltSourceTextNote_SplitterMoved(Nothing, Nothing) 'move splitter first
        End If
    End Sub

    Private Sub EnableDisableReferenceAndOtherInfo()
        If CurrentEntryType <> "10" Then
            Dim blnNeedOther As Boolean = False
            Dim blnNeedReference As Boolean = False
            'if {OTHER} in any of the fields display other info
            'if {REF} display ref,

            '211020 Added {REF} to image template as this also requires the operation of the Reference and Other Info
            If Opt.GetStringValue("ImageTemplate", CurrentEntryType).Contains("{OTHER}") Then
                blnNeedOther = True
            End If
            If Opt.GetStringValue("ImageTemplate", CurrentEntryType).Contains("{REF}") Then
                blnNeedReference = True
            End If

            If Opt.GetIntegerValue("Method", CurrentEntryType) = ESourceTitleMethod.eMethodTemplate Then 'AS3
                If blnNeedReference = False Then
                    If Opt.GetStringValue("Method1TitleTemplate", CurrentEntryType).Contains("{REF}") Then
                        blnNeedReference = True
                    Else
                        If Opt.GetBooleanValue("Method1ReferenceInPublicationInformation", CurrentEntryType) = True Then
                            blnNeedReference = True
                        Else
                            If Opt.GetBooleanValue("Method1ReferenceInWhereInSource", CurrentEntryType) = True Then
                                blnNeedReference = True
                            End If
                        End If
                    End If

                End If
                If blnNeedOther = False Then
                    If Opt.GetStringValue("Method1TitleTemplate", CurrentEntryType).Contains("{OTHER}") Then
                        blnNeedOther = True
                        Exit Sub
                    End If
                End If
            Else
                blnNeedReference = True
                If Opt.GetStringValue("Method2TitleTemplate", CurrentEntryType).Contains("{OTHER}") Then
                    blnNeedOther = True
                End If
            End If
        End If
    End Sub

#End Region

#Region "Options"

    Private Sub MenOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menOptions.Click
        Dim WasMethod As Integer
        Dim SourceTypebeforechange As String
        Dim AddImagesWas As Integer
        Dim AddImagesJustMainFactWas As Boolean
        Dim LabelsDisplayWas As Boolean
        Dim WasTemplatedSources As Boolean
        ' Option values are captured before the options dialog opens, so each one can be compared
        ' with its new value afterwards.
        LabelsDisplayWas = Opt.GetBooleanValue("AlwaysShowToolBarLabels", "00")
        WasTemplatedSources = Opt.GetBooleanValue("TemplatedSources", "00")

        ' The value -1 means no source type was selected. In that case no comparison is made later
        ' and the entry is never cleared.
        WasMethod = -1
        SourceTypebeforechange = "-1"
        AddImagesWas = -1
        AddImagesJustMainFactWas = False
        If CurrentEntryType = "10" Then
            SourceTypebeforechange = GetCurrentSourceType(ddlEditSourceType)
            If SourceTypebeforechange <> "-1" Then
                WasMethod = Opt.GetIntegerValue("Method", SourceTypebeforechange)
                AddImagesWas = Opt.GetIntegerValue("Method2AddImages", SourceTypebeforechange)
                AddImagesJustMainFactWas = Opt.GetBooleanValue("Method2AddImagesJustMainFact", SourceTypebeforechange) 'AS3
            End If
        End If


        HideTreeView()
        ShowDialogForm(Of frmOptions)(Me, True, True, System.Windows.Forms.DialogResult.Ignore) 'verified

        AutoTextFunctions.UpdateRTFStyles()

        If LabelsDisplayWas <> Opt.GetBooleanValue("AlwaysShowToolBarLabels", "00") Then
            ClearToolbarHighlights()
        End If

        'switch to rtftext
        'Change option function
        If RTFModeOn <> Opt.GetBooleanValue("UseRTFSourceText", "00") Then

            If Not GL Is Nothing Then
                If GL.VersionFHMajor >= 7 And Opt.GetBooleanValue("UseRTFSourceText", "00") = True Then
                    RTFModeOn = Opt.GetBooleanValue("UseRTFByDefault", "00")
                Else
                    RTFModeOn = False
                End If
            Else
                RTFModeOn = False
            End If
            ' The boxes are emptied after the mode switch, and SetSourceText without ForceRichText
            ' brings their visibility in line with the new RTFModeOn.
            SetSourceText("")
            SourceTextEdited = False
            SetSourceNote("")
            chkAuto.Checked = False
            chkAuto.Visible = False
            ' Setting Checked to False raises CheckedChanged only when the value actually changes,
            ' so the handler is called directly to make sure it runs even when the box was already
            ' unchecked.
            chkAuto_CheckedChanged(Nothing, Nothing)

        End If


        'method changes affect this function
        'method 1 titles
        '
        'Method 2 too should be included,though not required so much
        AutoTextContextFill()

        ' IgnoreRTFUpdate must stay set for the whole font change. Keep the True and False lines
        ' paired around it.
        rtfSource.IgnoreRTFUpdate = True
        ' This constructor measures the size in points by default, matching the explicit
        ' GraphicsUnit.Point used elsewhere.
        rtfSource.FontRTF = New Font(Opt.GetStringValue("RTFDefaultFont", "00"), CInt(Opt.GetStringValue("RTFDefaultFontSize", "00")))
        rtfSource.IgnoreRTFUpdate = False

        'Clearing the top form when a change in options could affect it
        If CurrentEntryType = "10" Then
            If SourceTypebeforechange <> "-1" Then
                Dim DoClear As Boolean = False

                ' A change of method always clears the entry. For method 2, a change in either
                ' add-images setting clears it too. For example, method 2 with Method2AddImages
                ' going from 0 to 1 clears, but the same change under method 1 does not.
                If WasMethod <> Opt.GetIntegerValue("Method", SourceTypebeforechange) Then
                    DoClear = True
                Else
                    If Opt.GetIntegerValue("Method", SourceTypebeforechange) = 2 Then
                        If AddImagesWas <> Opt.GetIntegerValue("Method2AddImages", SourceTypebeforechange) Then
                            DoClear = True
                            'AS3
                        ElseIf AddImagesJustMainFactWas <> Opt.GetBooleanValue("Method2AddImagesJustMainFact", SourceTypebeforechange) Then
                            DoClear = True
                        End If
                    End If
                End If
                If DoClear = True Then
                    ASMessageBox("As a result of changes you have made to your options, the current entry being looked at will be cleared", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                    ClearMainScreenAndVariables(False, False)
                End If
            End If
        Else
            Dim DoClear As Boolean = False

            If WasTemplatedSources <> Opt.GetBooleanValue("TemplatedSources", "00") Then
                DoClear = True
            End If

            ' Under method 1 an enabled source list counts as out of step, and under any other
            ' method a disabled one does. Either mismatch resets all the title variables and
            ' forces SourceListDisplay(True).
            If Opt.GetIntegerValue("Method", CurrentEntryType) = ESourceTitleMethod.eMethodTemplate Then
                If DDLSources.Enabled = True Then
                    TxtTitle.Text = ""
                    CurrentLongTitle = ""
                    CurrentShortTitle = ""
                    PreviousLongTitle = ""
                    PreviousShortTitle = ""
                    DoClear = True
                End If
            Else
                If DDLSources.Enabled = False Then
                    TxtTitle.Text = ""
                    CurrentLongTitle = ""
                    CurrentShortTitle = ""
                    PreviousLongTitle = ""
                    PreviousShortTitle = ""
                    DoClear = True
                End If
            End If
            If DoClear = True Then
                SourceListDisplay(True)

            End If

            EnableDisableSourceNote() 'only enable / disable only if fromoption
            EnableDisableReferenceAndOtherInfo()

            ' The rich text update is suppressed while the mode is reapplied, and the existing
            ' text is kept by passing False.
            rtfSource.IgnoreRTFUpdate = True
            EnableDisableRTFSourceText(False)
            rtfSource.IgnoreRTFUpdate = False

            Dim blnAllIndividualsChanged As Boolean = False

            If Not GL Is Nothing Then
                ' These cached flags must be compared before they are overwritten further down, or
                ' a change could never be detected.
                If (OptIDOnly <> Opt.GetBooleanValue("ID Only", "00")) Or (OptDateAndID <> Opt.GetBooleanValue("Date and ID", "00")) Or (OptCustomID <> Opt.GetBooleanValue("Custom ID", "00")) Then
                    If ASMessageBox("You have made changes to the way that the All Individuals list is displayed. Do you want to redisplay this list now? In files with a large number of individuals this could take some time. If you select No then the change will occur when you reload the file.", "Ancestral Sources", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, Nothing) = Windows.Forms.DialogResult.Yes Then
                        blnAllIndividualsChanged = True
                    End If
                End If
            End If


            If blnAllIndividualsChanged = True Then
                IndividualsListsDisplay()
            End If

            ' The cached ID flags are refreshed whatever the user answered. A No therefore does
            ' not bring the question back on the next options change; the list picks up the new
            ' format on reload.
            OptIDOnly = Opt.GetBooleanValue("ID Only", "00")
            OptDateAndID = Opt.GetBooleanValue("Date and ID", "00")
            OptCustomID = Opt.GetBooleanValue("Custom ID", "00")

            ConRefIDOther.IndexVisible = Opt.GetBooleanValue("ShowIndexField", CurrentEntryType)

            ConRefIDOther.TypeVisible = Opt.GetBooleanValue("ShowTypeList", CurrentEntryType)
            ' Probate entries ("07") fill their type list through their own routine instead of the
            ' named type list.
            If ConRefIDOther.TypeVisible Then
                If CurrentEntryType <> "07" Then
                    ConRefIDOther.FillTypeList(Opt.GetStringValue("TypeListName", CurrentEntryType))
                Else
                    DisplayProbateTypeList(True)
                End If
            End If

            If CurrentEntryType = "01" Then
                If GrdCensus IsNot Nothing Then
                    If GrdCensus.ColumnCount > 0 Then
                        'possibly not necessary now thta it is using XAML but in the short term it will remain
                        modSourceCensusRoutines.RedisplayColumnShading()
                    End If
                End If
                ' For census entries only the cached flag is updated here. For other entry types
                ' the cached flag is not assigned in this method; the expansion switch click is
                ' what reacts to the change.
                If BirthPlaceParentSupport <> Opt.GetBooleanValue("BirthPlaceParentSupport", "00") Then
                    BirthPlaceParentSupport = Opt.GetBooleanValue("BirthPlaceParentSupport", "00")
                    'clear the grid of all parents 'This is done anyway, we want to ocnvert any parent names back to text names
                    'if we went from supported to not supported or the other way or from not supported to not supported we want to clear thoes columns
                End If
            Else

                Opt.UpdateCustomIDDisplay()

                'Update link records
                ConLinkedIndividuals.CheckExistingRecordsExist()

                If BirthPlaceParentSupport <> Opt.GetBooleanValue("BirthPlaceParentSupport", "00") Then
                    ' The expansion switch is clicked through code so the records are shown in the
                    ' new format.
                    tsbExpansionSwitch.PerformClick() 'this gets the new format of the records changed
                End If

            End If
        End If

        ' These updates run for every entry type after the branch-specific work above.
        UpdateSourceTitleDecision()

        AutoUpdateAutoText() 'VERIFIED

        UpdateRecentFiles() 'VERIFIED
        DisplayRepository() 'VERIFIED
        SetupSourceTitle() 'VERIFIED

        DisplayAfterSaveTicks()

    End Sub

#End Region

#Region "Copy / Cut / Paste Sub Procedures"
    Private Sub menCopy_Click(sender As System.Object, e As System.EventArgs) Handles menCopy.Click
        PerformCopyCut(EnumClipboard.Copy)
    End Sub

    Private Sub tsbCopy_Click(sender As System.Object, e As System.EventArgs) Handles tsbCopy.Click
        PerformCopyCut(EnumClipboard.Copy)
    End Sub

    Private Sub menCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCut.Click, menCut.Click
        PerformCopyCut(EnumClipboard.Cut)
    End Sub

    Private Sub menPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPaste.Click, menPaste.Click
        PerformCopyCut(EnumClipboard.Paste)
    End Sub

    Private Sub menDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menDelete.Click
        PerformCopyCut(EnumClipboard.Delete)
    End Sub

    Private Function GetActiveControl() As Control
        Dim ctlActive As Control = SpltMain.ActiveControl
        If ctlActive IsNot Nothing Then
            ' Split containers can be nested to any depth, so this loop descends until a
            ' non-container is reached. If a container reports no active control the loop stops,
            ' and the function returns Nothing.
            Do While TypeOf ctlActive Is clsExtendedSplitContainer
                'then get the next
                ctlActive = CType(ctlActive, clsExtendedSplitContainer).ActiveControl
            Loop
            ' Each composite control is unwrapped one level only, in this fixed order, and each
            ' check sees the result of the previous one. A control nested inside one that is
            ' tested earlier in the list is not reached.
            If TypeOf ctlActive Is ASProbateMI Then
                ctlActive = CType(ctlActive, ASProbateMI).ActiveControl
            End If
            If TypeOf ctlActive Is ASProbateMIIndividual Then
                ctlActive = CType(ctlActive, ASProbateMIIndividual).ActiveControl
            End If

            If TypeOf ctlActive Is ASInformant Then
                ctlActive = CType(ctlActive, ASInformant).ActiveControl
            End If

            If TypeOf ctlActive Is ASPlaceAddressControl Then
                ctlActive = CType(ctlActive, ASPlaceAddressControl).ActiveControl
            End If

            If TypeOf ctlActive Is ASAgeBirthDay Then
                ctlActive = CType(ctlActive, ASAgeBirthDay).ActiveControl
            End If

            If TypeOf ctlActive Is ASIndividualBirthPlace Then
                ctlActive = CType(ctlActive, ASIndividualBirthPlace).ActiveControl
            End If

            If TypeOf ctlActive Is ASCauseofDeath Then
                ctlActive = CType(ctlActive, ASCauseofDeath).ActiveControl
            End If

            If TypeOf ctlActive Is ASMarriageStatus Then
                ctlActive = CType(ctlActive, ASMarriageStatus).ActiveControl
            End If

            If TypeOf ctlActive Is ASMarriageType Then
                ctlActive = CType(ctlActive, ASMarriageType).ActiveControl
            End If

            If TypeOf ctlActive Is ASLinkedIndividuals Then
                ctlActive = CType(ctlActive, ASLinkedIndividuals).ActiveControl
            End If

            If TypeOf ctlActive Is ASMinister Then
                ctlActive = CType(ctlActive, ASMinister).ActiveControl
            End If

            If TypeOf ctlActive Is ASEventDate Then
                ctlActive = CType(ctlActive, ASEventDate).ActiveControl
            End If

            If TypeOf ctlActive Is ASOccupationControl Then
                ctlActive = CType(ctlActive, ASOccupationControl).ActiveControl
            End If

            If TypeOf ctlActive Is ASIndividualNameID Then
                ctlActive = CType(ctlActive, ASIndividualNameID).ActiveControl
            End If

            If TypeOf ctlActive Is ASPlaceAddressControl Then
                ctlActive = CType(ctlActive, ASPlaceAddressControl).ActiveControl
            End If

            If TypeOf ctlActive Is ASRefIDOther Then
                ctlActive = CType(ctlActive, ASRefIDOther).ActiveControl
            End If

            If TypeOf ctlActive Is ASDeathDateCause Then
                ctlActive = CType(ctlActive, ASDeathDateCause).ActiveControl
            End If

        End If
        Return ctlActive
    End Function
    Private Sub PerformCopyCut(ByVal CutCopyPaste As EnumClipboard)
        Dim ctlActive As Control = GetActiveControl()


        If ctlActive IsNot Nothing Then

            If TypeOf ctlActive Is TextBox Or TypeOf ctlActive Is System.Windows.Forms.DataGridViewTextBoxEditingControl Then
                If CutCopyPaste = EnumClipboard.Cut Then
                    ' The cast to TextBox also works for DataGridViewTextBoxEditingControl because
                    ' that editing control derives from TextBox. The same holds for
                    ' DataGridViewComboBoxEditingControl and ComboBox below.
                    If CType(ctlActive, TextBox).SelectedText <> "" Then
                        CType(ctlActive, TextBox).Cut()
                    End If
                ElseIf CutCopyPaste = EnumClipboard.Copy Then
                    If CType(ctlActive, TextBox).SelectedText <> "" Then
                        CType(ctlActive, TextBox).Copy()
                    End If
                ElseIf CutCopyPaste = EnumClipboard.Paste Then
                    ' TextBox.Paste inserts clipboard text at the caret and replaces any
                    ' selection.
                    CType(ctlActive, TextBox).Paste()
                ElseIf CutCopyPaste = EnumClipboard.Delete Then
                    If CType(ctlActive, TextBox).SelectedText <> "" Then
                        CType(ctlActive, TextBox).SelectedText = ""
                    End If
                End If
            ElseIf TypeOf ctlActive Is ComboBox Or TypeOf ctlActive Is System.Windows.Forms.DataGridViewComboBoxEditingControl Then
                If CutCopyPaste = EnumClipboard.Cut Then
                    If CType(ctlActive, System.Windows.Forms.ComboBox).SelectedText <> "" Then
                        ' Clipboard.SetText throws on an empty string, so the check for a
                        ' non-empty selection before each SetText call is required, not just tidy.
                        System.Windows.Forms.Clipboard.SetText(CType(ctlActive, System.Windows.Forms.ComboBox).SelectedText)
                        CType(ctlActive, System.Windows.Forms.ComboBox).SelectedText = ""
                    End If
                ElseIf CutCopyPaste = EnumClipboard.Copy Then
                    If CType(ctlActive, System.Windows.Forms.ComboBox).SelectedText <> "" Then
                        System.Windows.Forms.Clipboard.SetText(CType(ctlActive, System.Windows.Forms.ComboBox).SelectedText)
                    End If
                ElseIf CutCopyPaste = EnumClipboard.Paste Then
                    ' ComboBox has no Paste method, so the clipboard text replaces the selection
                    ' directly. With no text on the clipboard GetText returns an empty string, and
                    ' the selection is then cleared.
                    CType(ctlActive, ComboBox).SelectedText = System.Windows.Forms.Clipboard.GetText
                ElseIf CutCopyPaste = EnumClipboard.Delete Then
                    If CType(ctlActive, System.Windows.Forms.ComboBox).SelectedText <> "" Then
                        CType(ctlActive, System.Windows.Forms.ComboBox).SelectedText = ""

                    End If
                End If
            ElseIf TypeOf ctlActive Is ASTextBoxButtonEditingControl Then
                Dim currentASTextBoxButtonEditingControl As ASTextBoxButtonEditingControl = CType(ctlActive, ASTextBoxButtonEditingControl)
                If CutCopyPaste = EnumClipboard.Cut Then
                    If currentASTextBoxButtonEditingControl.txtTextBox.SelectedText <> "" Then
                        System.Windows.Forms.Clipboard.SetText(currentASTextBoxButtonEditingControl.txtTextBox.SelectedText)
                        currentASTextBoxButtonEditingControl.txtTextBox.SelectedText = ""
                    End If
                ElseIf CutCopyPaste = EnumClipboard.Copy Then
                    If currentASTextBoxButtonEditingControl.txtTextBox.SelectedText <> "" Then
                        System.Windows.Forms.Clipboard.SetText(currentASTextBoxButtonEditingControl.txtTextBox.SelectedText)
                    End If
                ElseIf CutCopyPaste = EnumClipboard.Paste Then
                    currentASTextBoxButtonEditingControl.txtTextBox.SelectedText = System.Windows.Forms.Clipboard.GetText
                ElseIf CutCopyPaste = EnumClipboard.Delete Then
                    If currentASTextBoxButtonEditingControl.txtTextBox.SelectedText <> "" Then
                        currentASTextBoxButtonEditingControl.txtTextBox.SelectedText = ""
                    End If

                End If
            End If
        End If
    End Sub

    Private Sub EnableDisableCutCopyPasteMenuItems() 'VERIFIED
        Dim ctlActive As Control = GetActiveControl()
        ' Everything starts disabled, so a focused control of any type not handled below leaves
        ' all four items off. The type list here must match the one in PerformCopyCut.
        menCut.Enabled = False
        menCopy.Enabled = False
        menPaste.Enabled = False
        menDelete.Enabled = False

        If ctlActive IsNot Nothing Then

            If TypeOf ctlActive Is TextBox Or TypeOf ctlActive Is System.Windows.Forms.DataGridViewTextBoxEditingControl Then
                If CType(ctlActive, TextBox).SelectedText <> "" Then
                    menCut.Enabled = True
                    menCopy.Enabled = True
                    menDelete.Enabled = True
                End If
                ' Paste depends only on the clipboard holding text, not on there being a
                ' selection.
                If System.Windows.Forms.Clipboard.ContainsText = True Then
                    menPaste.Enabled = True
                End If
            ElseIf TypeOf ctlActive Is ComboBox Or TypeOf ctlActive Is System.Windows.Forms.DataGridViewComboBoxEditingControl Then
                If CType(ctlActive, System.Windows.Forms.ComboBox).SelectedText <> "" Then
                    menCut.Enabled = True
                    menCopy.Enabled = True
                    menDelete.Enabled = True
                End If
                If System.Windows.Forms.Clipboard.ContainsText = True Then
                    menPaste.Enabled = True
                End If
            ElseIf TypeOf ctlActive Is ASTextBoxButtonEditingControl Then
                Dim currentASTextBoxButtonEditingControl As ASTextBoxButtonEditingControl = CType(ctlActive, ASTextBoxButtonEditingControl)
                If currentASTextBoxButtonEditingControl.txtTextBox.SelectedText <> "" Then
                    menCut.Enabled = True
                    menCopy.Enabled = True
                    menDelete.Enabled = True
                End If
                If System.Windows.Forms.Clipboard.ContainsText = True Then
                    menPaste.Enabled = True
                End If
            End If
        End If
    End Sub

#End Region

#Region "Tool Bar"
    Private Sub tstMainToolbar_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tstMainToolbar.ItemClicked 'VERIFIED

        'If column 6 (census name) is highlighted and the user presses the save button in the toolbar then the changed value in the cell does not update itself in the data table
        'resulting in the original value entered into the grid bing displayed still
        If GrdCensus IsNot Nothing Then
            GrdCensus.EndEdit()
        End If

    End Sub
#End Region

#Region "Menu"

    ''' <summary>
    ''' This handles DropDownOpening, so the item states are recalculated every time the Edit menu
    ''' opens rather than when an item is clicked.
    ''' </summary>
    Private Sub menEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menEdit.DropDownOpening

        EnableDisableCutCopyPasteMenuItems()

        EnableDisableCensusGridMenuItems()


        If GL Is Nothing Then
            menAddViewImages.Enabled = False
            menAutoText.Enabled = False
            EnableDisableCurrentIndividualMenuItems(False)
            menDeleteNewIndividuals.Enabled = False


            MenClearResetCurrentEntry.Enabled = False
        Else
            menAddViewImages.Enabled = True
            menAutoText.Enabled = True
            ' With a file loaded but the select-individual button disabled, the current-individual
            ' items are left in whatever state they already had.
            If CmdSelectIndividual.Enabled = True Then
                EnableDisableCurrentIndividualMenuItems(True)
            End If
            ' Both a missing list and an empty list of new records disable the delete item.
            If NewRecordsToAdd Is Nothing Then
                menDeleteNewIndividuals.Enabled = False
            Else
                If NewRecordsToAdd.Count = 0 Then
                    menDeleteNewIndividuals.Enabled = False
                Else
                    menDeleteNewIndividuals.Enabled = True
                End If
            End If

            MenClearResetCurrentEntry.Enabled = True
        End If

        menFit.Visible = cmdFit.Visible
        menSourceText.Visible = lnkText.Enabled = True And lnkText.Visible = True
        menSourceNote.Visible = lnknote.Enabled = True And lnknote.Visible = True
        menRepository.Visible = lnkRepository.Enabled = True And lnkRepository.Visible = True
        menTemplatedSource.Visible = (lnkSourceTemplate.Enabled = True And lnkSourceTemplate.Visible = True) Or (lnkSourceTemplate2.Enabled = True And lnkSourceTemplate2.Visible = True)
    End Sub

#End Region

#Region "Open File and Project"
    Private Sub tsbOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOpenFile.Click

        ' The FH4 option sends the toolbar open button to the project dialog instead of the file
        ' dialog, passing the same sender and event arguments on.
        If Opt.GetBooleanValue("FH4", "00") Then
            MenOpenProject_Click(sender, e)
        Else
            MenOpenFile_Click(sender, e)
        End If

    End Sub

#End Region

#Region "Print Setup"
    'In Utilities Module


#End Region

#Region "About"
    Private Sub MenAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenAbout.Click
        ShowDialogForm(Of frmAbout)(Me, True, True, System.Windows.Forms.DialogResult.Ignore)
    End Sub

#End Region

#End Region
End Class
