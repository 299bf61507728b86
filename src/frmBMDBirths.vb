''' <summary>
''' Walks the user through the people in the current entry one page at a time and, for each, records
''' whether a birth, death, or burial/cremation fact should be left alone, added, or created/updated
''' from the entry's data. ShowDialog sets the captions for BirthMode, creates one clsBMDOption slot
''' per position, moves CurrentIndPos to the first position the mode's predicate accepts and fills
''' that page. Next and Previous save the page and then step to the next accepted position. Each
''' save writes the page into its BMDOptionList slot, so a revisited page reopens as it was left,
''' and into the matching entry of a BMDFunctions list. CurrentIndPos is the shared cursor: for
''' probate/MI entries it indexes frmMain.conProbateMI.Individuals, otherwise it holds a
''' CurrentIndPersonTypeEnum value. Cancelled turns False only when Finish saves the current page
''' without a validation failure.
''' </summary>
Public Class frmBMDBirths

    ''' <summary>
    ''' Values stored in each date-option item while in birth mode.
    ''' ddlBirthDateOption_SelectedIndexChanged switches on the item's Value, not on its position in
    ''' the list, so the list may hold any subset of these in any order and still map each item to
    ''' the right calculation.
    ''' </summary>
    Private Const bdBirthDate = 0
    Private Const bdAgeAtEvent = 1
    Private Const bdEstimateFromBaptismDate = 2
    Private Const bdAgeAtDeath = 3
    Private Const bdAgeAtEstimatedDeath = 4
    Private Const bdEnterDate = 5

    ''' <summary>
    ''' Used directly as ddlapprox.SelectedIndex, so the dropdown's items are read in this order. On
    ''' save, indexes 1 to 5 become the GEDCOM prefixes ABT, EST, CAL, AFT and BEF in front of the
    ''' date. apBlank adds nothing, and it is the only value accepted with a date that
    ''' ConvertToQDateIfPossible would change.
    ''' </summary>
    Private Const apBlank = 0
    Private Const apAbout = 1
    Private Const apEstimated = 2
    Private Const apCalculated = 3
    Private Const apAfter = 4
    Private Const apBefore = 5

    ''' <summary>
    ''' Place-option values shared by the place dropdown in all three modes and by
    ''' ddlBirthPlaceOption_SelectedIndexChanged. bdEventPlace copies the individual's burial place
    ''' for probate/MI entries and frmMain.ConPlaceAddress otherwise. The option lists label that as
    ''' baptism venue, place of death or burial/cremation place, depending on the entry type.
    ''' </summary>
    Private Const bdBirthPlace = 0
    Private Const bdResidence = 1
    Private Const bdFatherResidence = 2
    Private Const bdMotherResidence = 3
    Private Const bdEventPlace = 4
    Private Const bdDeathPlace = 5
    Private Const bdEnterPlace = 6
    Private Const bdMILocation = 7

    ''' <summary>
    ''' Date-option values for death and burial pages. ddEnterDate equals bdEnterDate, so the "Enter
    ''' date" item carries the same value in every mode.
    ''' </summary>
    Private Const ddDeathDate = 0
    Private Const ddEventDate = 1
    Private Const ddEstimateFromDeathDate = 2
    Private Const ddEnterDate = 5

    ''' <summary>
    ''' Page positions for entries that are not probate/MI. CurrentIndPos holds one of these and
    ''' IncrementIndividualID steps it by one, so the declared order is the visiting order.
    ''' ptIndividualSpouseMother is 5, the default MaxIndividuals. ptIndividualSpouseFather (4) is
    ''' where the death-mode Next scan stops for entry types other than "03".
    ''' </summary>
    Public Enum CurrentIndPersonTypeEnum
        ptNobody = -1
        ptIndividual
        ptSpouse
        ptIndividualFather
        ptIndividualMother
        ptIndividualSpouseFather
        ptIndividualSpouseMother
        ptEndNobody
    End Enum

    ''' <summary>
    ''' Selects which predicate, display routine, save routine, captions and help topic the dialog
    ''' uses for its whole run.
    ''' </summary>
    Public Enum Modetypes
        Birth
        Death
        Burial
    End Enum

    Dim _BirthMode As Modetypes = Modetypes.Birth

    ''' <summary>
    ''' Tree ID of the person on the current page, as returned by IndividualID(True). -1 means no
    ''' tree individual is linked; the birth and death pages then show only the entered name and
    ''' skip the fact lookup.
    ''' </summary>
    Dim CurrentIndividual As Long = -1
    ''' <summary>
    ''' Shared cursor for every display, save and option routine. It indexes BMDOptionList, the
    ''' BMDFunctions lists and, for probate/MI entries, frmMain.conProbateMI.Individuals. -1 means
    ''' no page has been reached yet.
    ''' </summary>
    Dim CurrentIndPos As Integer = -1

    ''' <summary>
    ''' Evaluated once, as a field initializer, when the form object is created. It therefore
    ''' reflects CurrentEntryType at construction rather than at ShowDialog. Most branches test this
    ''' flag, while InitialiseBirthDeathChecks and several option lists test the entry type
    ''' directly.
    ''' </summary>
    Dim MIProbateMode As Boolean = (CurrentEntryType = "07" Or CurrentEntryType = "08")
    ''' <summary>
    ''' Highest valid position, inclusive. It stays 5 for ordinary entries. For probate/MI it
    ''' becomes the last index of Individuals, so three individuals give 2, meaning positions 0, 1
    ''' and 2.
    ''' </summary>
    Dim MaxIndividuals As Integer = 5
    ''' <summary>
    ''' Reset to True at the start of every save and cleared by any validation failure.
    ''' IncrementIndividualID and cmdFinish_Click read it straight after saving and stay on the page
    ''' when it is False.
    ''' </summary>
    Dim SaveCompleted As Boolean = False

    ''' <summary>
    ''' Describe the first matching fact already in the tree for the person on the page; the display
    ''' routines set them. CurrentHasBirthDeathFact decides whether the additional-fact choice can
    ''' appear. It also decides whether the update choice reads "Update existing" or "Create".
    ''' </summary>
    Dim CurrentHasBirthDeathFact As Boolean = False
    Dim CurrentHasBirthDeathDate As Boolean = False
    Dim CurrentHasBirthDeathPlace As Boolean = False
    Dim CurrentHasBirthDeathAddress As Boolean = False

    ''' <summary>
    ''' Set only on death and burial pages that found an existing fact, from that fact's Age and
    ''' Cause.
    ''' </summary>
    Dim CurrentHasDeathAge As Boolean = False
    Dim CurrentHasDeathCause As Boolean = False

    ''' <summary>
    ''' Stays True unless cmdFinish_Click completes a save, so the caller can tell Finish apart from
    ''' Cancel or from closing the window.
    ''' </summary>
    Public Cancelled As Boolean = True

    ''' <summary>
    ''' Form height computed by SetSizeAndPosition. frmBMDBirths_Shown centres the form on this
    ''' value rather than on the current Height.
    ''' </summary>
    Dim FirstShownHeight As Integer

    ''' <summary>
    ''' One slot per position, indexed by CurrentIndPos, so a page left with Next or Previous
    ''' reopens with the user's earlier choices instead of the defaults.
    ''' </summary>
    Dim BMDOptionList As New List(Of clsBMDOption)

    ''' <summary>
    ''' Must be set before ShowDialog. DisplayTitles, the position scan and the first page are all
    ''' chosen from it there, and changing it later does not redo them.
    ''' </summary>
    Public Property BirthMode As Modetypes
        Get
            Return _BirthMode
        End Get
        Set(value As Modetypes)
            _BirthMode = value
        End Set
    End Property

    ''' <summary>
    ''' F1 goes to the same handler as the Help button. Passing Nothing as the event argument does
    ''' no harm because cmdHelp_Click reads neither argument.
    ''' </summary>
    Private Sub frmBMDBirths_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then cmdHelp_Click(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Saved page state for one position. SelectedOption -1 means the page has never been saved; 0,
    ''' 1 and 2 stand for radNoChange, radAdditional and radNewUpdate. The three DDL fields hold
    ''' list indexes, not item values. They restore correctly only because each visit rebuilds the
    ''' lists from the same frmMain data in the same order.
    ''' </summary>
    Private Class clsBMDOption
        Public SelectedOption As Integer = -1
        Public CheckDate As Boolean = False
        Public CheckPlace As Boolean = False
        Public CheckAge As Boolean = False
        Public CheckCause As Boolean = False
        Public DateDDLOption As Integer = -1
        Public ApproxDDLOption As Integer = -1
        Public PlaceDDLOption As Integer = -1
        Public DateTextBox As String = ""
        Public PlaceTextBox As String = ""
        Public AddressTextBox As String = ""
    End Class

    ''' <summary>
    ''' Prepares the first page before the window appears. It sets the captions first, then creates
    ''' one option slot per position and moves to the first qualifying position without saving or
    ''' displaying, then runs the mode's display routine. The Load handler, and with it
    ''' SetSizeAndPosition, runs inside MyBase.ShowDialog, after this page content is in place.
    ''' </summary>
    Public Function ShowDialog() As DialogResult
        DisplayTitles()
        InitialiseBirthDeathChecks()
        If _BirthMode = Modetypes.Birth Then
            DisplayBirthCheck()
        ElseIf _BirthMode = Modetypes.Death Then
            DisplayDeathCheck()
        Else
            DisplayBurialCheck()
        End If

        ' Cancel and Finish both end the dialog with Close; Cancelled is what records whether
        ' Finish succeeded.
        Return (MyBase.ShowDialog())
    End Function

    ''' <summary>
    ''' Removes unused rows and closes the gaps. Age and cause rows stay only on death pages for
    ''' "05" or probate/MI and on probate/MI burial pages, and the Additional row only when the
    ''' mode allows multiple facts. At designer size the age/cause block is 198 - 156 = 42
    ''' pixels, the options from chkAge down are 166 - 126 = 40, and the Additional row is
    ''' 65 - 43 = 22. When all three go, PanMain shrinks and the buttons move up by 104.
    ''' </summary>
    Private Sub SetSizeAndPosition()
        'Store the difference between the height property and clientsize height as thats
        'the height of the borders at top and bottom of the form
        Dim formborder As Integer = Me.Height - Me.ClientSize.Height

        ' Long is used only for pixel offsets. The three offsets are summed further down to pull
        ' PanMain and PanControls up together.
        Dim heightdiff As Long
        Dim agediff As Long
        ' The age and cause rows are kept in the cases where EnableDisableCheckBoxes can make
        ' chkAge visible. For death entries of type "05", though, this test holds for every
        ' position, not just position 0.
        If (BirthMode = Modetypes.Death And (CurrentEntryType = "05" Or MIProbateMode)) Or (BirthMode = Modetypes.Burial And MIProbateMode) Then
            heightdiff = 0
            agediff = 0
        Else
            ' Measured from the top of the death-age label to the bottom of the suggested-details
            ' panel. Everything from that label down is trimmed, and PanOptions moves up by the
            ' same amount.
            heightdiff = PanSuggestedBirthDetails.Height - LabDeathAgeSuggested.Top
            ' Height from chkAge to the bottom of PanOptions, later subtracted along with the
            ' other offsets.
            agediff = PanOptions.Height - chkAge.Top
            PanSuggestedBirthDetails.Height -= heightdiff
            PanOptions.Top -= heightdiff
        End If

        Dim optiondiff As Long
        ' Same option test that DisplaySelectedBirthDeathOptions uses to show radAdditional.
        ' Burial mode never passes it, so burial pages always lose the Additional row.
        If (BirthMode = Modetypes.Birth And Opt.GetBooleanValue("BirthEventsMultiple", "00")) Or
            (BirthMode = Modetypes.Death And Opt.GetBooleanValue("DeathEventsMultiple", "00")) Then
            optiondiff = 0
        Else
            ' One row pitch: the gap between the Additional and Update radios. Every control below
            ' radAdditional moves up by this amount so the gap closes.
            optiondiff = radNewUpdate.Top - radAdditional.Top
            radNewUpdate.Top -= optiondiff
            chkDate.Top -= optiondiff
            chkPlaceAddress.Top -= optiondiff
            chkAge.Top -= optiondiff
            chkCause.Top -= optiondiff
            PanOptions.Height -= (optiondiff + agediff)
        End If

        ' Every removed height is taken off the outer panel, and the button panel is lifted by the
        ' same total. This keeps the buttons directly under the options.
        PanMain.Height -= (heightdiff + optiondiff + agediff)

        PanControls.Top -= (heightdiff + optiondiff + agediff)

        ' The form height is the bottom of the button panel, plus a 5-pixel margin, plus the
        ' border height measured above. For example, a panel ending at 400 with 39 pixels of
        ' border gives 444.
        FirstShownHeight = PanControls.Top + PanControls.Height + 5 + formborder
        Me.Height = FirstShownHeight

        ' ConBirthPlaceAddress_DpiChangedAfterParent repeats this call with the same 10 argument
        ' after a DPI change.
        SetControlSizeToRight(ConBirthPlaceAddress, 10)

    End Sub

    ''' <summary>
    ''' Runs once per ShowDialog. Birth keeps the designer captions and hides every age and cause
    ''' control, and death replaces the captions. Burial wording depends on the person, so it is set
    ''' here with the default wording and again for each person by IncrementIndividualID.
    ''' </summary>
    Private Sub DisplayTitles()
        ' Birth pages never show age or cause, so these controls stay hidden for the whole run.
        If _BirthMode = Modetypes.Birth Then
            PicType.Image = My.Resources.ASResources.birth
            chkAge.Visible = False
            chkCause.Visible = False
            LabDeathAgeSuggested.Visible = False
            LabDeathCauseSuggested.Visible = False
            LabDisplayDeathAge.Visible = False
            LabDisplayDeathCause.Visible = False
        ElseIf _BirthMode = Modetypes.Death Then
            PicType.Image = My.Resources.ASResources.death
            LabBirthDetailsTitle.Text = "Death Details:"
            labBirthDateSuggested.Text = "Death Date Suggested by this Entry:"
            labBirthPlaceSuggested.Text = "Death Place/Address Suggested by this Entry:"
            radNoChange.Text = "Do not make changes to the death fact"
            radAdditional.Text = "Create an additional death fact with suggested data"
            radNewUpdate.Text = "Update existing death fact with the suggested data:"
            chkDate.Text = "Update with Suggested Death Date"
            chkCreateCitation.Text = "Add citation for death"
            Me.Text = "Ancestral Sources - Death Events from Entry"
            chkAge.Visible = True
            chkCause.Visible = True
            ToolTip1.SetToolTip(chkCreateCitation, "A citation to the existing death fact to show that this new entry supports it")
        Else
            ' Burial pages hide chkCause from the start, and EnableDisableCheckBoxes keeps it
            ' hidden for burial.
            PicType.Image = My.Resources.ASResources.burial
            Me.Text = "Ancestral Sources - Burial Events from Entry"
            chkAge.Visible = True
            chkCause.Visible = False
            DisplayTitlesBurialCremation()
        End If
    End Sub

    Private Sub DisplayTitlesBurialCremation()
        ' CurrentIndPos is still -1 when DisplayTitles calls this on the first ShowDialog, so the
        ' captions say "burial" until a person is reached. After that they use that person's
        ' BurialCremationType.
        Dim BurialCremationType As String = If(CurrentIndPos = -1, "burial", frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.BurialCremationType)
        ' Title case is used only for headings, so "cremation" becomes "Cremation". The lower-case
        ' form goes into the sentence-style captions below.
        Dim BurialCremationTypeCap As String = Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(BurialCremationType)
        LabBirthDetailsTitle.Text = BurialCremationTypeCap & " Details:"
        labBirthDateSuggested.Text = BurialCremationTypeCap & " Date Suggested by this Entry:"
        labBirthPlaceSuggested.Text = BurialCremationTypeCap & " Place/Address Suggested by this Entry:"
        radNoChange.Text = "Do not make changes to the " & BurialCremationType & " fact"
        radAdditional.Text = "Create an additional " & BurialCremationType & " fact with suggested data"
        radNewUpdate.Text = "Update existing " & BurialCremationType & " fact with the suggested data:"
        chkDate.Text = "Update with Suggested " & BurialCremationType & " date"
        chkCreateCitation.Text = "Add citation for " & BurialCremationType
        ToolTip1.SetToolTip(chkCreateCitation, "A citation to the existing " & BurialCremationType & " fact to show that this new entry supports it")
    End Sub

    ''' <summary>
    ''' Builds the per-position slots and moves to the first qualifying position. Each call starts
    ''' from a clean slate, so a reused form instance forgets earlier choices.
    ''' </summary>
    Private Sub InitialiseBirthDeathChecks()
        CurrentIndPos = -1
        CurrentIndividual = -1
        BMDOptionList.Clear()
        Dim i As Integer = 0
        ' Reset on every call, so a probate/MI count from an earlier run does not carry over into
        ' an ordinary entry.
        MaxIndividuals = 5
        If CurrentEntryType = "07" Or CurrentEntryType = "08" Then
            'probate or MI - 1 to deal with fact that counting from 0
            MaxIndividuals = frmMain.conProbateMI.Individuals.Count - 1
        End If
        ' Do ... Loop While adds slots 0 through MaxIndividuals inclusive and always adds at least
        ' one. The default gives six slots, and a probate/MI list of four individuals gives four.
        Do
            BMDOptionList.Add(New clsBMDOption)
            i += 1
        Loop While i <= MaxIndividuals
        ' FirstTime skips the save because no page has been shown yet. It also skips the display
        ' because ShowDialog calls the mode's display routine itself right after this.
        IncrementIndividualID(True, True)
    End Sub

    ''' <summary>
    ''' Saves the current page, then steps CurrentIndPos one at a time in the chosen direction. It
    ''' stops when the mode's predicate accepts the position or the position leaves the range
    ''' 0..MaxIndividuals. A failed save exits before the cursor moves, so the user stays on the
    ''' page with the error. EnableDisableButtons enables Next or Previous only when a qualifying
    ''' position exists in that direction, so a button press always lands on one.
    ''' </summary>
    Private Sub IncrementIndividualID(Forward As Boolean, Optional FirstTime As Boolean = False)
        'Save the current option if moving from one individual to the next
        If _BirthMode = Modetypes.Birth Then
            ' A failed validation leaves CurrentIndPos unchanged and the page untouched.
            If Not FirstTime Then
                SaveCurrentBirthDeathBurialEntry()
                If Not SaveCompleted Then Exit Sub
            End If
            'Increment or decrement to get the next individual
            Do
                ' Example in birth mode, for an ordinary entry where only the individual and the
                ' mother qualify: Next from 0 tries 1 and 2, both rejected, and stops at 3.
                If Forward Then
                    CurrentIndPos += 1
                Else
                    CurrentIndPos -= 1
                End If
            Loop Until IndividualBirthCheck(CurrentIndPos) Or CurrentIndPos < 0 Or CurrentIndPos > MaxIndividuals
            'Load the current option if moving from one individual to the next
            If Not FirstTime Then DisplayBirthCheck()
        ElseIf _BirthMode = Modetypes.Death Then
            If Not FirstTime Then
                SaveCurrentBirthDeathBurialEntry()
                If Not SaveCompleted Then Exit Sub
            End If
            ' Same stepping as the birth branch, with IndividualDeceased as the test.
            Do
                If Forward Then
                    CurrentIndPos += 1
                Else
                    CurrentIndPos -= 1
                End If
            Loop Until IndividualDeceased(CurrentIndPos) Or CurrentIndPos < 0 Or CurrentIndPos > MaxIndividuals
            'Load the current option if moving from one individual to the next
            If Not FirstTime Then DisplayDeathCheck()
        Else
            'Save the current option if moving from one individual to the next
            If Not FirstTime Then
                SaveCurrentBirthDeathBurialEntry()
                If Not SaveCompleted Then Exit Sub
            End If
            ' Burial pages accept every position except probate/MI individuals that
            ' IndividualBurialCheck rejects.
            Do
                If Forward Then
                    CurrentIndPos += 1
                Else
                    CurrentIndPos -= 1
                End If
            Loop Until IndividualBurialCheck(CurrentIndPos) Or CurrentIndPos < 0 Or CurrentIndPos > MaxIndividuals
            ' Each probate/MI individual has their own BurialCremationType, so the captions are
            ' redone for the person just reached. This also runs on the first call, replacing the
            ' default "burial" wording. It comes before DisplayBurialCheck, which then words the
            ' update choice as "Create" when the person has no such fact.
            DisplayTitlesBurialCremation()
            'Load the current option if moving from one individual to the next
            If Not FirstTime Then DisplayBurialCheck()
        End If
    End Sub

    ''' <summary>
    ''' Looks for one qualifying position ahead and one behind, using the same predicate as
    ''' IncrementIndividualID. Next and Previous are enabled only when such a position exists.
    ''' Finish is offered only when nothing qualifies further on, so every earlier qualifying page
    ''' has been passed with Next, and therefore saved, before Finish saves the last one. OrElse
    ''' keeps the predicate from being called once the scan leaves the range.
    ''' </summary>
    Private Sub EnableDisableButtons()
        'Enable/disable the next and previous based on positions of the next and previous individuals who are positions
        Dim calcindex As Integer
        If _BirthMode = Modetypes.Birth Then
            'Look for next individual from the current position to see if the next button should be enabled
            calcindex = CurrentIndPos
            Do
                calcindex += 1
            Loop Until (calcindex > MaxIndividuals) OrElse IndividualBirthCheck(calcindex)
            If calcindex > MaxIndividuals Then
                cmdNext.Enabled = False
            Else
                cmdNext.Enabled = True
            End If
            ' Finish and Next are mutually exclusive: exactly one of them is enabled.
            cmdFinish.Enabled = (Not cmdNext.Enabled)
            'Look for previous individual from the current position to see if the previous button should be enabled
            calcindex = CurrentIndPos
            'Compare to 0 as positions start from 0.
            Do
                ' Positions start at 0, so stepping below 0 means there is no earlier page and
                ' Previous is disabled.
                calcindex -= 1
            Loop Until (calcindex < 0) OrElse IndividualBirthCheck(calcindex)
            If calcindex < 0 Then
                cmdPrev.Enabled = False
            Else
                cmdPrev.Enabled = True
            End If
        ElseIf _BirthMode = Modetypes.Death Then
            'Look for next individual from the current position to see if the next button should be enabled
            calcindex = CurrentIndPos
            ' For ordinary entries other than type "03", the scan stops at
            ' ptIndividualSpouseFather (4), so the spouse's-parent positions are never reached.
            ' For "03" and probate/MI it runs to MaxIndividuals. Example: on the mother's page (3)
            ' of a "04" entry, the next step reaches 4 and the stop test holds, so Next is
            ' disabled and Finish is enabled.
            Do
                calcindex += 1
            Loop Until (((CurrentEntryType = "03" Or MIProbateMode) And calcindex > MaxIndividuals) Or _
                (CurrentEntryType <> "03" And Not MIProbateMode And calcindex = CurrentIndPersonTypeEnum.ptIndividualSpouseFather)) OrElse _
                IndividualDeceased(calcindex)
            ' Repeats the stop test to tell whether the loop ended on the limit or on a deceased
            ' person.
            If ((CurrentEntryType = "03" Or MIProbateMode) And calcindex > MaxIndividuals) Or _
                (CurrentEntryType <> "03" And Not MIProbateMode And _
                calcindex = CurrentIndPersonTypeEnum.ptIndividualSpouseFather) Then
                cmdNext.Enabled = False
                cmdFinish.Enabled = True
            Else
                cmdNext.Enabled = True
                cmdFinish.Enabled = False
            End If
            'Look for previous individual from the current position to see if the previous button should be enabled
            calcindex = CurrentIndPos
            Do
                calcindex -= 1
            Loop Until (calcindex < 0) OrElse IndividualDeceased(calcindex)
            If calcindex < 0 Then
                cmdPrev.Enabled = False
            Else
                cmdPrev.Enabled = True
            End If
        ElseIf _BirthMode = Modetypes.Burial Then
            'Look for next individual from the current position to see if the next button should be enabled
            calcindex = CurrentIndPos
            ' For an ordinary entry every position passes the burial check, so Next stays enabled
            ' until MaxIndividuals is reached.
            Do
                calcindex += 1
            Loop Until (calcindex > MaxIndividuals) OrElse IndividualBurialCheck(calcindex)
            If calcindex > MaxIndividuals Then
                cmdNext.Enabled = False
                cmdFinish.Enabled = True
            Else
                cmdNext.Enabled = True
                cmdFinish.Enabled = False
            End If
            'Look for previous individual from the current position to see if the previous button should be enabled
            calcindex = CurrentIndPos
            Do
                calcindex -= 1
            Loop Until (calcindex < 0) OrElse IndividualBurialCheck(calcindex)
            If calcindex < 0 Then
                cmdPrev.Enabled = False
            Else
                cmdPrev.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Decides whether a position gets a birth page. For probate/MI, type "07" takes every
    ''' KeyPerson; other types need a linked individual (ID above -1) who has a birth place or an
    ''' age/date of birth. Ordinary entries follow the cases below. Any index outside 0..5 matches
    ''' no case and falls through to False.
    ''' </summary>
    Private Function IndividualBirthCheck(index As Integer) As Boolean
        'Checks if there are dates for this position

        'If the data is probate or MI then there is either an individual or not
        If MIProbateMode Then
            ' For "07", KeyPerson alone decides; the ID and birth-data tests below do not apply.
            If CurrentEntryType = "07" Then
                If frmMain.conProbateMI.Individuals(index).conInd.KeyPerson Then
                    Return (True)
                Else
                    Return (False)
                End If
            End If
            ' Types other than "07" need a linked individual who has a birth place or an age/date
            ' of birth.
            If frmMain.conProbateMI.Individuals(index).IndividualID > -1 Then
                If frmMain.conProbateMI.Individuals(index).conInd.conBirthPlace.HasPlaceorAddress _
                    OrElse frmMain.conProbateMI.Individuals(index).conInd.conAgeBirthDay.HasAgeOrDOB Then
                    Return (True)
                End If
            End If
            Return (False)
        End If

        Select Case index
            ' The individual is skipped only for entry type "06"; every other type gives a birth
            ' page at position 0.
            Case CurrentIndPersonTypeEnum.ptIndividual
                If CurrentEntryType = "06" Then
                    'just a marriage -keep going
                    Return (False)
                Else
                    Return (True)
                End If
            ' Entry type "03" always offers the spouse page. Types "04" and "05" offer it only
            ' when BirthPlaceParentSupport is on, a spouse has been entered, and there is a birth
            ' place or an age/date of birth. Any other type never offers it.
            Case CurrentIndPersonTypeEnum.ptSpouse
                If CurrentEntryType = "03" Then
                    Return (True)
                End If
                If BirthPlaceParentSupport And (CurrentEntryType = "05" Or CurrentEntryType = "04") And frmMain.ConSpouseNameID.ValidateIsEntry Then
                    If frmMain.ConSpouseBirthPlace.HasPlaceorAddress Then
                        Return (True)
                    Else
                        If frmMain.ConSpouseAgeBirthDay.HasAgeOrDOB Then
                            Return (True)
                        End If
                    End If
                    Return (False)
                End If
                Return (False)
            ' Parents follow the same support, entry and place-or-age tests as the spouse, but
            ' under every entry type.
            Case CurrentIndPersonTypeEnum.ptIndividualFather
                If BirthPlaceParentSupport And frmMain.ConFatherNameID.ValidateIsEntry Then
                    If frmMain.conFatherBirthPlace.HasPlaceorAddress Then
                        Return (True)
                    Else
                        If frmMain.conFatherAgeBirthDay.HasAgeOrDOB Then
                            Return (True)
                        End If
                    End If
                    Return (False)
                End If
                Return (False)
            Case CurrentIndPersonTypeEnum.ptIndividualMother
                If BirthPlaceParentSupport And frmMain.ConMotherNameID.ValidateIsEntry Then
                    If frmMain.ConMotherBirthPlace.HasPlaceorAddress Then
                        Return (True)
                    Else
                        If frmMain.ConMotherAgeBirthDay.HasAgeOrDOB Then
                            Return (True)
                        End If
                    End If
                    Return (False)
                End If
                Return (False)
            ' The spouse's parents qualify only under entry type "03", with the same support,
            ' entry and place-or-age tests.
            Case CurrentIndPersonTypeEnum.ptIndividualSpouseFather
                If CurrentEntryType = "03" And BirthPlaceParentSupport And frmMain.ConSpouseFatherNameID.ValidateIsEntry Then
                    If frmMain.conSpouseFatherBirthPlace.HasPlaceorAddress Then
                        Return (True)
                    Else
                        If frmMain.ConSpouseFatherAgeBirthDay.HasAgeOrDOB Then
                            Return (True)
                        End If
                    End If
                    Return (False)
                End If
                Return (False)
            Case CurrentIndPersonTypeEnum.ptIndividualSpouseMother
                If CurrentEntryType = "03" And BirthPlaceParentSupport And frmMain.ConSpouseMotherNameID.ValidateIsEntry Then
                    If frmMain.conSpouseMotherBirthPlace.HasPlaceorAddress Then
                        Return (True)
                    Else
                        If frmMain.ConSpouseMotherAgeBirthDay.HasAgeOrDOB Then
                            Return (True)
                        End If
                    End If
                    Return (False)
                End If
                Return (False)
        End Select
        Return (False)
    End Function

    ''' <summary>
    ''' Decides whether a position gets a death page. Type "07" takes KeyPerson. Other probate/MI
    ''' types take any individual whose ID is above -10, the same threshold IndividualBurialCheck
    ''' uses, so death and burial pages are offered for the same people there. Ordinary entries go
    ''' through the cases below.
    ''' </summary>
    Private Function IndividualDeceased(index As CurrentIndPersonTypeEnum) As Boolean
        'Checks if the position references an individual who is deceased

        'If the data is probate or MI then there is either an individual or not
        If CurrentEntryType = "07" Then
            If frmMain.conProbateMI.Individuals(index).conInd.KeyPerson Then
                Return (True)
            Else
                Return (False)
            End If
        ElseIf MIProbateMode Then
            If frmMain.conProbateMI.Individuals(index).IndividualID > -10 Then
                Return (True)
            Else
                Return (False)
            End If
        End If

        ' Guards the ordinary-entry path, because the scans in EnableDisableButtons and
        ' IncrementIndividualID can reach -1 or 6.
        If index < 0 Or index > CurrentIndPersonTypeEnum.ptIndividualSpouseMother Then Return (False)
        Dim IDConInd As ASIndividualNameID = Nothing
        Select Case True
            ' The individual gets a death page only under entry type "05", and then without the
            ' checked/deceased tests applied to the others.
            Case index = CurrentIndPersonTypeEnum.ptIndividual
                'death search where spouse is father, has checked the "marriage" button but not used it
                If CurrentEntryType = "05" Then
                    Return (True)
                Else
                    Return (False)
                End If
            Case index = CurrentIndPersonTypeEnum.ptIndividualFather
                IDConInd = frmMain.ConFatherNameID
            Case index = CurrentIndPersonTypeEnum.ptIndividualMother
                IDConInd = frmMain.ConMotherNameID
            ' The spouse qualifies only under "04" or "05", and then only through the final test
            ' below.
            Case index = CurrentIndPersonTypeEnum.ptSpouse
                'death search where spouse is father
                If CurrentEntryType = "05" Or CurrentEntryType = "04" Then
                    IDConInd = frmMain.ConSpouseNameID
                Else
                    Return (False)
                End If
            Case index = CurrentIndPersonTypeEnum.ptIndividualSpouseFather
                If CurrentEntryType = "03" Then
                    IDConInd = frmMain.ConSpouseFatherNameID
                Else
                    Return (False)
                End If
            Case index = CurrentIndPersonTypeEnum.ptIndividualSpouseMother
                If CurrentEntryType = "03" Then
                    IDConInd = frmMain.ConSpouseMotherNameID
                Else
                    Return (False)
                End If
            Case Else
                Return (False)
        End Select
        ' All three must hold: the relative's name control is checked, marked deceased, and
        ' validated as an entry. And evaluates each of the three.
        Return (IDConInd.Checked And IDConInd.Deceased And IDConInd.ValidateIsEntry)
    End Function

    Private Function IndividualBurialCheck(index As CurrentIndPersonTypeEnum) As Boolean
        'Checks if there are burial details for this position
        If MIProbateMode AndAlso frmMain.conProbateMI.Individuals(index).IndividualID <= -10 Then
            ' Outside probate/MI every position passes. Inside, an individual passes unless the ID
            ' is -10 or lower. AndAlso keeps Individuals from being indexed for ordinary entries.
            Return (False)
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Fills a birth page. It picks the frmMain controls for the current person, shows the first
    ''' existing BIRT fact, and builds the date and place option lists from what the entry holds.
    ''' DisplaySelectedBirthDeathOptions then restores or defaults the choices. ASConResidence is
    ''' Nothing for the spouse's parents, but residence is read only when CurrentIndPos is 0.
    ''' </summary>
    Private Sub DisplayBirthCheck()
        Dim IDConInd As ASIndividualNameID = Nothing
        Dim ASConBirthday As ASAgeBirthDay = Nothing
        Dim ASConResidence As ASIndividualBirthPlace = Nothing
        Dim ASBirthPlaceAddress As ASIndividualBirthPlace = Nothing
        ' Probate/MI individuals all share one control layout, so only the list index changes.
        ' Ordinary entries map the enum position to a fixed set of frmMain controls.
        If MIProbateMode Then
            LabTopCaptionTitleFont.Text = "Birth: Individual"
            IDConInd = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conIndividual
            ASConBirthday = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conAgeBirthDay
            ASConResidence = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conResidence
            ASBirthPlaceAddress = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBirthPlace
        Else
            Select Case CurrentIndPos
                Case CurrentIndPersonTypeEnum.ptIndividual
                    LabTopCaptionTitleFont.Text = "Birth: Individual"
                    IDConInd = frmMain.ConIndividualNameID
                    ASConBirthday = frmMain.ConIndividualAgeBirthDay
                    ASConResidence = frmMain.ConIndividualResidence
                    ASBirthPlaceAddress = frmMain.ConIndividualBirthPlace
                Case CurrentIndPersonTypeEnum.ptSpouse
                    LabTopCaptionTitleFont.Text = "Birth: Spouse"
                    IDConInd = frmMain.ConSpouseNameID
                    ASConBirthday = frmMain.ConSpouseAgeBirthDay
                    ASConResidence = frmMain.ConSpouseResidence
                    ASBirthPlaceAddress = frmMain.ConSpouseBirthPlace
                Case CurrentIndPersonTypeEnum.ptIndividualFather
                    LabTopCaptionTitleFont.Text = "Birth: Individual's Father"
                    IDConInd = frmMain.ConFatherNameID
                    ASConBirthday = frmMain.conFatherAgeBirthDay
                    ASConResidence = frmMain.ConFatherResidence
                    ASBirthPlaceAddress = frmMain.conFatherBirthPlace
                Case CurrentIndPersonTypeEnum.ptIndividualMother
                    LabTopCaptionTitleFont.Text = "Birth: Individual's Mother"
                    IDConInd = frmMain.ConMotherNameID
                    ASConBirthday = frmMain.ConMotherAgeBirthDay
                    ASConResidence = frmMain.ConMotherResidence
                    ASBirthPlaceAddress = frmMain.ConMotherBirthPlace
                Case CurrentIndPersonTypeEnum.ptIndividualSpouseFather
                    LabTopCaptionTitleFont.Text = "Birth: Spouse's Father"
                    IDConInd = frmMain.ConSpouseFatherNameID
                    ASConBirthday = frmMain.ConSpouseFatherAgeBirthDay
                    ASConResidence = Nothing
                    ASBirthPlaceAddress = frmMain.conSpouseFatherBirthPlace
                Case CurrentIndPersonTypeEnum.ptIndividualSpouseMother
                    LabTopCaptionTitleFont.Text = "Birth: Spouse's Mother"
                    IDConInd = frmMain.ConSpouseMotherNameID
                    ASConBirthday = frmMain.ConSpouseMotherAgeBirthDay
                    ASConResidence = Nothing
                    ASBirthPlaceAddress = frmMain.conSpouseMotherBirthPlace
            End Select
        End If

        ' DisplayBurialCheck sets this True; birth and death pages always set it False.
        ConBirthPlaceAddress.ChurchOnlyButton = False
        CurrentIndividual = IDConInd.IndividualID(True)
        'Clear check to see if the birth fact already has a date of place.
        CurrentHasBirthDeathFact = False

        ' Depends only on CurrentIndPos, so it can run before the page content is filled.
        EnableDisableButtons()

        'Not relevant fields displayed on the panles for birth
        labAge.Visible = False
        labAgeTitle.Visible = False

        ' No tree individual is linked, so only the message label and the entered name are shown
        ' and the fact lookup is skipped. The option lists are still built, so a suggestion can be
        ' recorded.
        If CurrentIndividual = -1 Then
            'Check to see if no individual selected on the special records
            LabBirthDetails.Visible = True
            PanBirthDetails.Visible = False
            labIndNameTitleFont.Text = IDConInd.IndividualFriendlyName

        Else
            labIndNameTitleFont.Text = GL.NameForenamesSurnameID(CurrentIndividual, _
                Opt.GetBooleanValue("Custom ID", "00"), "")

            'Try to get the fact
            Dim facts As List(Of clsGEDCOMTree.Factstruc) = GL.GetFactsForIndividual(CurrentIndividual, "BIRT")

            ' The message label starts visible and is hidden as soon as the fact yields a date,
            ' place or address. Only a place makes PanBirthDetails visible here.
            LabBirthDetails.Visible = True
            ' Only facts(0) is shown, so an individual with several BIRT facts shows the first one
            ' the lookup returns.
            If Not facts Is Nothing AndAlso facts.Count > 0 Then
                CurrentHasBirthDeathFact = True
                Dim Fact As clsGEDCOMTree.Factstruc = facts(0)
                ' A date that converts to an empty description counts as no date.
                Dim tempstr As String = ReturnDateDescriptionFromGEDCOMDate(Fact.FactDate)
                If tempstr = "" Then
                    LabBirthDate.Text = "<not recorded>"
                    CurrentHasBirthDeathDate = False
                Else
                    LabBirthDate.Text = tempstr
                    LabBirthDetails.Visible = False
                    CurrentHasBirthDeathDate = True

                End If
                If Fact.Place = "" Then
                    LabBirthPlace.Text = "<not recorded>"
                    CurrentHasBirthDeathPlace = False
                Else
                    ' Labels treat & as a mnemonic marker, so doubling it makes a place written as
                    ' "A & B" display its ampersand.
                    LabBirthPlace.Text = Fact.Place.Replace("&", "&&")
                    CurrentHasBirthDeathPlace = True
                    LabBirthDetails.Visible = False
                    PanBirthDetails.Visible = True
                End If
                If Fact.Address = "" Then
                    LabBirthAddress.Text = "<not recorded>"
                    CurrentHasBirthDeathAddress = False
                Else
                    LabBirthAddress.Text = Fact.Address
                    LabBirthDetails.Visible = False
                    CurrentHasBirthDeathAddress = True
                End If
            Else
                PanBirthDetails.Visible = False
            End If
        End If

        ' Both lists are rebuilt on every visit. Clearing them leaves SelectedIndex at -1, which
        ' the change handlers ignore.
        ddlBirthDateOption.Items.Clear()
        ddlBirthPlaceOption.Items.Clear()

        'Set up combo of options for date of birth
        Dim item As strucListbox
        'From DOB
        LabCause.Visible = False
        LabCauseTitle.Visible = False
        ' Offered only when a date of birth was actually entered for this person.
        If ASConBirthday.DateGedcomValue <> "" Then
            ' strucListbox is a structure, so each Items.Add stores its own copy. Reusing item for
            ' the next entry therefore leaves earlier entries unchanged.
            item.Data = "From date of birth"
            item.Value = bdBirthDate
            ddlBirthDateOption.Items.Add(item)
        End If
        'Calculation from age at death, burial, etc.
        If ValidateAge(ASConBirthday.txtAge.Text, False) Then
            ' Age-based options appear only when the age text passes ValidateAge. Probate/MI
            ' offers one option per anchor date present: a death date gives age at death, and a
            ' burial date gives age at the individual's burial or cremation.
            If MIProbateMode Then
                If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathDateCause.DateGedcomValue <> "" Then
                    item.Data = "Calc. from age at death"
                    item.Value = bdAgeAtDeath
                    ddlBirthDateOption.Items.Add(item)
                End If
                If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBurialDate.DateGedcomValue <> "" Then
                    item.Data = "Calc. from age at " & frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.BurialCremationType
                    item.Value = bdAgeAtEvent
                    ddlBirthDateOption.Items.Add(item)
                End If
            ElseIf CurrentEntryType <> "05" Then
                ' Every entry type except "05" (and probate/MI) anchors the age on the entry's
                ' event date.
                item.Data = "Calculated from age"
                item.Value = bdAgeAtEvent
                ddlBirthDateOption.Items.Add(item)
            Else
                ' Under "05" only the individual gets age options. Age at death is offered when a
                ' registration or death date exists, otherwise age at an estimated death. Age at
                ' burial or cremation is always added, chosen by ConBurialCremation.
                If CurrentIndPos = 0 Then
                    If frmMain.ConRegistrationOrDeathDate.DateGedcomValue <> "" Then
                        item.Data = "Calc. from age at death"
                        item.Value = bdAgeAtDeath
                        ddlBirthDateOption.Items.Add(item)
                    Else
                        item.Data = "Calc. from age at est. death"
                        item.Value = bdAgeAtEstimatedDeath
                        ddlBirthDateOption.Items.Add(item)
                    End If
                    item.Data = "Calc. from age at " & If(frmMain.ConBurialCremation.Option1Selected, "burial", "cremation")
                    item.Value = bdAgeAtEvent
                    ddlBirthDateOption.Items.Add(item)
                End If
            End If
        End If
        ' Needs the baptism-estimate option to be non-blank, because its value is handed to
        ' ReturnBirthDate in place of an age when this option is picked.
        If CurrentEntryType = "02" And CurrentIndPos = 0 And Opt.GetStringValue("EstimateDOBFromBaptism", "02") <> "" Then
            'baptism = main event so estimate DOB from baptism date
            item.Data = "Estimated from baptism date"
            item.Value = bdEstimateFromBaptismDate
            ddlBirthDateOption.Items.Add(item)
        End If
        ' "Enter date" is added in every case, so the list is never empty and SelectedIndex 0
        ' below is always valid.
        item.Data = "Enter date"
        item.Value = bdEnterDate
        ddlBirthDateOption.Items.Add(item)

        'Set up combo of options for place of birth
        If ASBirthPlaceAddress.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or ASBirthPlaceAddress.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
            ' Birth place is offered when either the place text or the address is filled.
            item.Data = "From birth place"
            item.Value = bdBirthPlace
            ddlBirthPlaceOption.Items.Add(item)
        End If
        ' Residence is offered only to the individual (position 0) of entry types "02", "04" and
        ' "05". It also requires the residence control to be ticked and to hold text.
        If (CurrentEntryType = "02" Or CurrentEntryType = "04" Or CurrentEntryType = "05") And CurrentIndPos = 0 Then
            'residence only for individual in certain entry classes
            If ASConResidence.Checked And (ASConResidence.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or ASConResidence.ConPlaceAddress.CombAddresses.Text.Trim <> "") Then
                item.Data = "From residence"
                item.Value = bdResidence
                ddlBirthPlaceOption.Items.Add(item)
            End If
        End If
        ' For entry type "02" the individual also gets each parent's residence when it is filled
        ' in, and always the event's own venue.
        If CurrentEntryType = "02" And CurrentIndPos = 0 Then
            'for baptism allow to enter location of baptism or residence of either parent
            If frmMain.ConFatherResidence.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or frmMain.ConFatherResidence.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
                item.Data = "From father's residence"
                item.Value = bdFatherResidence
                ddlBirthPlaceOption.Items.Add(item)
            End If
            If frmMain.ConMotherResidence.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or frmMain.ConMotherResidence.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
                item.Data = "From mother's residence"
                item.Value = bdMotherResidence
                ddlBirthPlaceOption.Items.Add(item)
            End If
            item.Data = "From baptism venue"
            item.Value = bdEventPlace
            ddlBirthPlaceOption.Items.Add(item)
        End If
        item.Data = "Enter place"
        item.Value = bdEnterPlace
        ddlBirthPlaceOption.Items.Add(item)

        ' Probate/MI sources come after "Enter place". For a person with no birth place, the first
        ' item, and so the default, is "Enter place", which clears the place box.
        If CurrentEntryType = "08" Or CurrentEntryType = "07" Then
            'probate or MI so display all places
            If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathPlace.HasPlaceorAddress Then
                item.Data = "From place of death"
                item.Value = bdDeathPlace
                ddlBirthPlaceOption.Items.Add(item)
            End If
            If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBurialPlace.HasPlaceorAddress Then
                item.Data = "From " & frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.BurialCremationType & " place"
                item.Value = bdEventPlace
                ddlBirthPlaceOption.Items.Add(item)
            End If
            If frmMain.ConPlaceAddress.TxtPlace.Text <> "" Then
                item.Data = "From inscription location"
                item.Value = bdMILocation
                ddlBirthPlaceOption.Items.Add(item)
            End If
        Else
            ' For "04" the place-of-death item carries bdEventPlace, which copies
            ' frmMain.ConPlaceAddress including its address. For "05" the separate death-place
            ' control is used, and bdEventPlace stands for the burial or cremation place.
            If CurrentIndPos = 0 Then
                If CurrentEntryType = "04" Then
                    'death last known residence at time of death as the death place
                    item.Data = "From place of death"
                    item.Value = bdEventPlace
                    ddlBirthPlaceOption.Items.Add(item)
                ElseIf CurrentEntryType = "05" Then
                    If frmMain.ConIndividualDeathPlace.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or frmMain.ConIndividualDeathPlace.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
                        item.Data = "From place of death"
                        item.Value = bdDeathPlace
                        ddlBirthPlaceOption.Items.Add(item)
                    End If
                    item.Data = "From " & If(frmMain.ConBurialCremation.Option1Selected, "burial", "cremation") & " place"
                    item.Value = bdEventPlace
                    ddlBirthPlaceOption.Items.Add(item)
                End If
            End If
        End If
        'Default values to blank
        ddlBirthDateOption.SelectedIndex = 0
        ' Setting index 0 raises SelectedIndexChanged on each list, which fills the date box, the
        ' approximation and the place boxes from the first option. The restore step that follows
        ' may then overwrite them with saved values.
        ddlBirthPlaceOption.SelectedIndex = 0

        DisplaySelectedBirthDeathOptions()

    End Sub

    ''' <summary>
    ''' Fills a death page the same way DisplayBirthCheck fills a birth page, using DEAT facts. It
    ''' also shows the fact's age and cause and the age and cause this entry suggests.
    ''' </summary>
    Private Sub DisplayDeathCheck()
        Dim IDConInd As ASIndividualNameID = Nothing
        If MIProbateMode Then
            LabTopCaptionTitleFont.Text = "Death: Individual"
            IDConInd = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conIndividual
        Else
            If CurrentIndPos = CurrentIndPersonTypeEnum.ptIndividualFather Then
                LabTopCaptionTitleFont.Text = "Death: Individual's Father"
                IDConInd = frmMain.ConFatherNameID
            ElseIf CurrentIndPos = CurrentIndPersonTypeEnum.ptIndividualMother Then
                LabTopCaptionTitleFont.Text = "Death: Individual's Mother"
                IDConInd = frmMain.ConMotherNameID
            ElseIf CurrentIndPos = CurrentIndPersonTypeEnum.ptIndividualSpouseFather Then
                LabTopCaptionTitleFont.Text = "Death: Spouse's Father"
                IDConInd = frmMain.ConSpouseFatherNameID
            ElseIf CurrentIndPos = CurrentIndPersonTypeEnum.ptIndividualSpouseMother Then
                LabTopCaptionTitleFont.Text = "Death: Spouse's Mother"
                IDConInd = frmMain.ConSpouseMotherNameID
            ElseIf CurrentIndPos = CurrentIndPersonTypeEnum.ptIndividual Then
                LabTopCaptionTitleFont.Text = "Death: Individual"
                IDConInd = frmMain.ConIndividualNameID
            ElseIf CurrentIndPos = CurrentIndPersonTypeEnum.ptSpouse Then
                LabTopCaptionTitleFont.Text = "Death: Spouse"
                IDConInd = frmMain.ConSpouseNameID
            End If
        End If
        ConBirthPlaceAddress.ChurchOnlyButton = False
        CurrentIndividual = IDConInd.IndividualID(True)
        'Clear check to see if the death fact already has a date of place.
        CurrentHasBirthDeathFact = False

        EnableDisableButtons()

        labAge.Visible = False
        labAgeTitle.Visible = False

        ' No linked individual, so only the entered name is shown and no fact is looked up.
        If CurrentIndividual = -1 Then
            'individual missing from death details - just suggestion "Individual's death" entered on special records
            LabBirthDetails.Visible = True
            PanBirthDetails.Visible = False
            labIndNameTitleFont.Text = IDConInd.IndividualFriendlyName
        Else
            labIndNameTitleFont.Text = GL.NameForenamesSurnameID(CurrentIndividual, _
                Opt.GetBooleanValue("Custom ID", "00"), "")

            'Try to get the fact
            Dim facts As List(Of clsGEDCOMTree.Factstruc) = GL.GetFactsForIndividual(CurrentIndividual, "DEAT")

            LabBirthDetails.Visible = True
            ' As on birth pages, only facts(0) is shown, and the message label and details panel
            ' follow the same visibility rules.
            If Not facts Is Nothing AndAlso facts.Count > 0 Then
                CurrentHasBirthDeathFact = True
                Dim Fact As clsGEDCOMTree.Factstruc = facts(0)
                Dim tempstr As String = ReturnDateDescriptionFromGEDCOMDate(Fact.FactDate)
                If tempstr = "" Then
                    LabBirthDate.Text = "<not recorded>"
                    CurrentHasBirthDeathDate = False
                Else
                    LabBirthDate.Text = tempstr
                    LabBirthDetails.Visible = False
                    CurrentHasBirthDeathDate = True
                End If
                If Fact.Place = "" Then
                    LabBirthPlace.Text = "<not recorded>"
                    CurrentHasBirthDeathDate = False
                Else
                    LabBirthPlace.Text = Fact.Place.Replace("&", "&&")
                    LabBirthDetails.Visible = False
                    PanBirthDetails.Visible = True
                    CurrentHasBirthDeathDate = True
                End If
                If Fact.Address = "" Then
                    LabBirthAddress.Text = "<not recorded>"
                    CurrentHasBirthDeathAddress = False
                Else
                    LabBirthAddress.Text = Fact.Address
                    LabBirthDetails.Visible = False
                    CurrentHasBirthDeathAddress = True
                End If
                ' Age and cause rows are shown only when a fact exists; labAge is hidden again at
                ' the top of every visit.
                labAge.Visible = True
                labAgeTitle.Visible = True
                If Fact.Age = "" Then
                    labAge.Text = "<not recorded>"
                    CurrentHasDeathAge = False
                Else
                    labAge.Text = ReturnFriendlyAge(Fact.Age)
                    CurrentHasDeathAge = True
                End If
                LabCause.Visible = True
                LabCauseTitle.Visible = True
                If Fact.Cause = "" Then
                    LabCause.Text = "<not recorded>"
                    CurrentHasDeathCause = False
                Else
                    LabCause.Text = Fact.Cause
                    CurrentHasDeathCause = True
                End If
            Else
                PanBirthDetails.Visible = False
            End If
        End If

        ' Suggested age and cause are cleared on every visit, then filled only from this person's
        ' data. A filled suggestion ticks its checkbox by default. An empty one leaves the display
        ' label blank, which EnableDisableCheckBoxes uses to disable that checkbox.
        LabDisplayDeathAge.Text = ""
        LabDeathAgeSuggested.Visible = False
        LabDisplayDeathAge.Visible = False
        chkAge.Checked = False
        LabDisplayDeathCause.Text = ""
        LabDeathCauseSuggested.Visible = False
        LabDisplayDeathCause.Visible = False
        chkCause.Checked = False
        ' Probate/MI suggestions come from that individual's record: age when HasAge holds, cause
        ' when the cause text is filled.
        If MIProbateMode Then
            If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conAgeBirthDay.HasAge Then
                LabDisplayDeathAge.Text = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conAgeBirthDay.txtAge.Text.Trim
                LabDeathAgeSuggested.Visible = True
                LabDisplayDeathAge.Visible = True
                chkAge.Checked = True
            End If
            If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathDateCause.txtCause.Text.Trim <> "" Then
                LabDisplayDeathCause.Text = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathDateCause.txtCause.Text.Trim
                LabDeathCauseSuggested.Visible = True
                LabDisplayDeathCause.Visible = True
                chkCause.Checked = True
            End If
        Else
            ' Ordinary entries suggest age and cause only for the individual at position 0.
            If CurrentIndPos = 0 Then
                If frmMain.ConIndividualAgeBirthDay.txtAge.Text.Trim <> "" Then
                    LabDisplayDeathAge.Text = frmMain.ConIndividualAgeBirthDay.txtAge.Text.Trim
                    LabDeathAgeSuggested.Visible = True
                    LabDisplayDeathAge.Visible = True
                    chkAge.Checked = True

                End If
                If frmMain.ConCauseofDeath.txtCause.Text.Trim <> "" Then
                    LabDisplayDeathCause.Text = frmMain.ConCauseofDeath.txtCause.Text.Trim
                    LabDeathCauseSuggested.Visible = True
                    LabDisplayDeathCause.Visible = True
                    chkCause.Checked = True
                End If
            End If
        End If

        ddlBirthDateOption.Items.Clear()
        ddlBirthPlaceOption.Items.Clear()

        'Set up combo of options for date of death
        Dim item As strucListbox
        ' Probate/MI: the date of death is offered when recorded. An estimate is offered when a
        ' burial date is recorded, because ddEstimateFromDeathDate estimates from the burial date
        ' there.
        If MIProbateMode Then
            If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathDateCause.DateGedcomValue <> "" Then
                item.Data = "From date of death"
                item.Value = ddDeathDate
                ddlBirthDateOption.Items.Add(item)
            End If
            If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBurialDate.DateGedcomValue <> "" Then
                item.Data = "From est. date of death"
                item.Value = ddEstimateFromDeathDate
                ddlBirthDateOption.Items.Add(item)
            End If
        Else
            ' Ordinary entries: position 0 gets the registration or death date, or an estimate
            ' from the event date when that date is blank. Every position gets the event date
            ' itself, which the handler marks apBefore.
            If CurrentIndPos = 0 Then
                If frmMain.ConRegistrationOrDeathDate.DateGedcomValue <> "" Then
                    item.Data = "From date of death"
                    item.Value = ddDeathDate
                    ddlBirthDateOption.Items.Add(item)
                Else
                    item.Data = "From est. date of death"
                    item.Value = ddEstimateFromDeathDate
                    ddlBirthDateOption.Items.Add(item)
                End If
            End If
            item.Data = "From event date"
            item.Value = ddEventDate
            ddlBirthDateOption.Items.Add(item)
        End If
        item.Data = "Enter date"
        item.Value = ddEnterDate
        ddlBirthDateOption.Items.Add(item)

        'Set up combo of options for death place
        If MIProbateMode Then
            'MI probate - include all places
            If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathPlace.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or _
                frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathPlace.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
                item.Data = "From place of death"
                item.Value = bdDeathPlace
                ddlBirthPlaceOption.Items.Add(item)
            End If
            If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBurialPlace.ConPlaceAddress.TxtPlace.Text.Trim <> "" Then
                item.Data = "From " & frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.BurialCremationType & " place"
                item.Value = bdEventPlace
                ddlBirthPlaceOption.Items.Add(item)
            End If
            ' On death pages the inscription location comes from the main form's place control.
            If frmMain.ConPlaceAddress.TxtPlace.Text.Trim <> "" Then
                item.Data = "From inscription location"
                item.Value = bdMILocation
                ddlBirthPlaceOption.Items.Add(item)
            End If
            If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conResidence.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or _
                frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conResidence.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
                item.Data = "From residence"
                item.Value = bdResidence
                ddlBirthPlaceOption.Items.Add(item)
            End If
        ElseIf CurrentIndPos = 0 Then
            If frmMain.ConIndividualDeathPlace.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or _
                frmMain.ConIndividualDeathPlace.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
                item.Data = "From place of death"
                item.Value = bdDeathPlace
                ddlBirthPlaceOption.Items.Add(item)
            End If
            If frmMain.ConIndividualResidence.Checked And _
                (frmMain.ConIndividualResidence.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or _
                frmMain.ConIndividualResidence.ConPlaceAddress.CombAddresses.Text.Trim <> "") Then
                item.Data = "From residence"
                item.Value = bdResidence
                ddlBirthPlaceOption.Items.Add(item)
            End If
            ' Position 0 of ordinary entries always gets the burial or cremation place, chosen by
            ' ConBurialCremation. Other positions get only "Enter place".
            item.Data = "From " & If(frmMain.ConBurialCremation.Option1Selected, "burial", "cremation") & " place"
            item.Value = bdEventPlace
            ddlBirthPlaceOption.Items.Add(item)
        End If
        ' "Enter place" closes every death list, after all source places.
        item.Data = "Enter place"
        item.Value = bdEnterPlace
        ddlBirthPlaceOption.Items.Add(item)

        'Default values to blank
        ddlBirthDateOption.SelectedIndex = 0
        ddlBirthPlaceOption.SelectedIndex = 0

        DisplaySelectedBirthDeathOptions()

    End Sub

    ''' <summary>
    ''' Fills a burial or cremation page. It always reads the probate/MI record at CurrentIndPos.
    ''' BurialCremationType decides both the caption and whether BURI or CREM facts are looked up.
    ''' </summary>
    Private Sub DisplayBurialCheck()
        Dim IDConInd As ASIndividualNameID = Nothing

        IDConInd = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conIndividual
        ' Any type other than exactly "burial" is treated as cremation.
        Dim BurialBased As Boolean = CBool(frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.BurialCremationType = "burial")
        LabTopCaptionTitleFont.Text = If(BurialBased, "Burial: Individual", "Cremation: Individual")
        CurrentIndividual = IDConInd.IndividualID(True)
        'Clear check to see if the death fact already has a date of place.
        CurrentHasBirthDeathFact = False

        EnableDisableButtons()

        labAge.Visible = False
        labAgeTitle.Visible = False

        labIndNameTitleFont.Text = GL.NameForenamesSurnameID(CurrentIndividual, _
            Opt.GetBooleanValue("Custom ID", "00"), "")

        'Try to get the fact
        Dim facts As List(Of clsGEDCOMTree.Factstruc) = GL.GetFactsForIndividual(CurrentIndividual, If(BurialBased, "BURI", "CREM"))

        LabBirthDetails.Visible = True
        ' Shows the first BURI or CREM fact the lookup returns, including its age.
        If Not facts Is Nothing AndAlso facts.Count > 0 Then
            CurrentHasBirthDeathFact = True
            Dim Fact As clsGEDCOMTree.Factstruc = facts(0)
            Dim tempstr As String = ReturnDateDescriptionFromGEDCOMDate(Fact.FactDate)
            If tempstr = "" Then
                LabBirthDate.Text = "<not recorded>"
                CurrentHasBirthDeathDate = False
            Else
                LabBirthDate.Text = tempstr
                LabBirthDetails.Visible = False
                CurrentHasBirthDeathDate = True
            End If
            If Fact.Place = "" Then
                LabBirthPlace.Text = "<not recorded>"
                CurrentHasBirthDeathDate = False
            Else
                LabBirthPlace.Text = Fact.Place.Replace("&", "&&")
                LabBirthDetails.Visible = False
                PanBirthDetails.Visible = True
                CurrentHasBirthDeathDate = True
            End If
            If Fact.Address = "" Then
                LabBirthAddress.Text = "<not recorded>"
                CurrentHasBirthDeathAddress = False
            Else
                LabBirthAddress.Text = Fact.Address
                LabBirthDetails.Visible = False
                CurrentHasBirthDeathAddress = True
            End If
            labAge.Visible = True
            labAgeTitle.Visible = True
            If Fact.Age = "" Then
                labAge.Text = "<not recorded>"
                CurrentHasDeathAge = False
            Else
                labAge.Text = ReturnFriendlyAge(Fact.Age)
                CurrentHasDeathAge = True
            End If
            ' Burial facts have no cause row, so cause is hidden and flagged absent.
            LabCause.Visible = False
            LabCauseTitle.Visible = False
            CurrentHasDeathCause = False
        Else
            PanBirthDetails.Visible = False
        End If

        LabDisplayDeathAge.Text = ""
        LabDeathAgeSuggested.Visible = False
        LabDisplayDeathAge.Visible = False
        ' Only burial pages enable ChurchOnlyButton on the place control.
        ConBirthPlaceAddress.ChurchOnlyButton = True
        chkAge.Checked = False
        LabDisplayDeathCause.Text = ""
        LabDeathCauseSuggested.Visible = False
        LabDisplayDeathCause.Visible = False
        chkCause.Checked = False

        ' A suggested age ticks chkAge by default. Without one the label stays blank and chkAge is
        ' disabled.
        If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conAgeBirthDay.HasAge Then
            LabDisplayDeathAge.Text = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conAgeBirthDay.txtAge.Text.Trim
            LabDeathAgeSuggested.Visible = True
            LabDisplayDeathAge.Visible = True
            chkAge.Checked = True
        End If

        ddlBirthDateOption.Items.Clear()
        ddlBirthPlaceOption.Items.Clear()

        'Set up combo of options for date of death
        Dim item As strucListbox
        ' The burial date itself carries ddEventDate, and an estimate from the death date carries
        ' ddEstimateFromDeathDate. There is no ddDeathDate item in burial mode.
        If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBurialDate.DateGedcomValue <> "" Then
            item.Data = "From date of " & frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.BurialCremationType
            item.Value = ddEventDate
            ddlBirthDateOption.Items.Add(item)
        End If
        If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathDateCause.DateGedcomValue <> "" Then
            item.Data = "From est. date of " & frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.BurialCremationType
            item.Value = ddEstimateFromDeathDate
            ddlBirthDateOption.Items.Add(item)
        End If
        item.Data = "Enter date"
        item.Value = ddEnterDate
        ddlBirthDateOption.Items.Add(item)

        ' Burial lists put the burial place first, so it is the default whenever it is filled.
        If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBurialPlace.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or _
            frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBurialPlace.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
            item.Data = "From " & frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.BurialCremationType & " place"
            item.Value = bdEventPlace
            ddlBirthPlaceOption.Items.Add(item)
        End If
        If frmMain.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or _
            frmMain.ConPlaceAddress.Text.Trim <> "" Then
            item.Data = "From inscription location"
            item.Value = bdMILocation
            ddlBirthPlaceOption.Items.Add(item)
        End If
        If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathPlace.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or _
            frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathPlace.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
            item.Data = "From place of death"
            item.Value = bdDeathPlace
            ddlBirthPlaceOption.Items.Add(item)
        End If
        If frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conResidence.ConPlaceAddress.TxtPlace.Text.Trim <> "" Or _
            frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conResidence.ConPlaceAddress.CombAddresses.Text.Trim <> "" Then
            item.Data = "From residence"
            item.Value = bdResidence
            ddlBirthPlaceOption.Items.Add(item)
        End If
        item.Data = "Enter place"
        item.Value = bdEnterPlace
        ddlBirthPlaceOption.Items.Add(item)

        'Default values to blank
        ddlBirthDateOption.SelectedIndex = 0
        ddlBirthPlaceOption.SelectedIndex = 0

        DisplaySelectedBirthDeathOptions()

    End Sub

    ''' <summary>
    ''' Fills the date box and the approximation from the chosen option's Value. Picking an option
    ''' overwrites whatever was typed. "Enter date" clears the box and focuses it.
    ''' </summary>
    Private Sub ddlBirthDateOption_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles ddlBirthDateOption.SelectedIndexChanged

        ' After its items are cleared the list sits at -1, and there is no item to read.
        If ddlBirthDateOption.SelectedIndex <= -1 Then Exit Sub

        If _BirthMode = Modetypes.Birth Then
            ' Finds the age/birthday control for the current person. Every birth option except
            ' bdEstimateFromBaptismDate and bdEnterDate reads it.
            Dim item As strucListbox = CType(ddlBirthDateOption.SelectedItem, strucListbox)
            Dim ASConAgeBirthDay As ASAgeBirthDay = Nothing
            If MIProbateMode Then
                ASConAgeBirthDay = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conAgeBirthDay
            Else
                Select Case CurrentIndPos
                    Case CurrentIndPersonTypeEnum.ptIndividual
                        ASConAgeBirthDay = frmMain.ConIndividualAgeBirthDay
                    Case CurrentIndPersonTypeEnum.ptSpouse
                        ASConAgeBirthDay = frmMain.ConSpouseAgeBirthDay
                    Case CurrentIndPersonTypeEnum.ptIndividualFather
                        ASConAgeBirthDay = frmMain.conFatherAgeBirthDay
                    Case CurrentIndPersonTypeEnum.ptIndividualMother
                        ASConAgeBirthDay = frmMain.ConMotherAgeBirthDay
                    Case CurrentIndPersonTypeEnum.ptIndividualSpouseFather
                        ASConAgeBirthDay = frmMain.ConSpouseFatherAgeBirthDay
                    Case CurrentIndPersonTypeEnum.ptIndividualSpouseMother
                        ASConAgeBirthDay = frmMain.ConSpouseMotherAgeBirthDay
                End Select
            End If

            ' Each calculated option runs ReturnBirthDate with an anchor date and an age, then
            ' converts the GEDCOM result to display text.
            Select Case item.Value
                Case bdBirthDate
                    txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(ASConAgeBirthDay.DateGedcomValue)
                    ddlapprox.SelectedIndex = apBlank
                Case bdAgeAtEvent
                    If MIProbateMode Then
                        txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(ReturnBirthDate(frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBurialDate.DateGedcomValue, ASConAgeBirthDay.txtAge.Text, False, False))
                    Else
                        txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(ReturnBirthDate(frmMain.ConEventDate.DateGedcomValue, ASConAgeBirthDay.txtAge.Text, False, False))
                    End If
                    ' A leading ">" on the age means older than stated, so the birth falls before
                    ' the calculated date. A leading "<" means younger, so the birth falls after
                    ' it. For an age of ">60", apBefore is chosen.
                    If ASConAgeBirthDay.txtAge.Text.StartsWith(">") Then
                        ddlapprox.SelectedIndex = apBefore
                    ElseIf ASConAgeBirthDay.txtAge.Text.StartsWith("<") Then
                        ddlapprox.SelectedIndex = apAfter
                    Else
                        ddlapprox.SelectedIndex = apCalculated
                    End If
                ' The baptism-estimate option value is passed where an age normally goes.
                Case bdEstimateFromBaptismDate
                    txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(ReturnBirthDate(frmMain.ConEventDate.DateGedcomValue, Opt.GetStringValue("EstimateDOBFromBaptism", "02"), False, False))
                    ddlapprox.SelectedIndex = apEstimated
                Case bdAgeAtDeath
                    If MIProbateMode Then
                        txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(ReturnBirthDate(frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathDateCause.DateGedcomValue, ASConAgeBirthDay.txtAge.Text, False, False))
                    Else
                        txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(ReturnBirthDate(frmMain.ConRegistrationOrDeathDate.DateGedcomValue, ASConAgeBirthDay.txtAge.Text, False, False))
                    End If
                    ddlapprox.SelectedIndex = apCalculated
                Case bdAgeAtEstimatedDeath
                    ' Used under "05" when there is no death date. The death is first estimated
                    ' from the event date with the "05" DeathDateDays setting, and the age is then
                    ' taken from that estimate.
                    Dim estdate As String = ReturnEstimatedDeathDate(frmMain.ConEventDate.DateGedcomValue, _
                                   Opt.GetIntegerValue("DeathDateDays", "05"), False, False, False)
                    txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(ReturnBirthDate(estdate, ASConAgeBirthDay.txtAge.Text, False, False))
                    ddlapprox.SelectedIndex = apCalculated
                ' Manual entry defaults the approximation to estimated, clears the box and focuses
                ' it.
                Case bdEnterDate
                    ddlapprox.SelectedIndex = apEstimated
                    txtDateofBirth.Text = ""
                    txtDateofBirth.Focus()
            End Select
        ElseIf _BirthMode = Modetypes.Death Then
            Dim item As strucListbox = CType(ddlBirthDateOption.SelectedItem, strucListbox)
            Select Case item.Value
                Case ddDeathDate
                    If MIProbateMode Then
                        txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathDateCause.DateGedcomValue)
                    Else
                        txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(frmMain.ConRegistrationOrDeathDate.DateGedcomValue)
                    End If
                    ddlapprox.SelectedIndex = apBlank
                ' For probate/MI the estimate is anchored on the burial date and uses this entry
                ' type's settings. Otherwise it is anchored on the event date and always uses the
                ' "05" settings. DeathDatesBefore then chooses apBefore over apEstimated.
                Case ddEstimateFromDeathDate
                    If MIProbateMode Then
                        txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(ReturnEstimatedDeathDate(frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBurialDate.DateGedcomValue, Opt.GetIntegerValue("DeathDateDays", CurrentEntryType), Opt.GetBooleanValue("DeathDateMonthOnly", CurrentEntryType), False, False))
                    Else
                        txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(ReturnEstimatedDeathDate(frmMain.ConEventDate.DateGedcomValue, Opt.GetIntegerValue("DeathDateDays", "05"), Opt.GetBooleanValue("DeathDateMonthOnly", "05"), False, False))
                    End If
                    If Opt.GetBooleanValue("DeathDatesBefore", CurrentEntryType) Then
                        ddlapprox.SelectedIndex = apBefore
                    Else
                        ddlapprox.SelectedIndex = apEstimated
                    End If
                Case ddEventDate
                    txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(frmMain.ConEventDate.DateGedcomValue)
                    ddlapprox.SelectedIndex = apBefore
                Case ddEnterDate
                    ddlapprox.SelectedIndex = apEstimated
                    txtDateofBirth.Text = ""
                    txtDateofBirth.Focus()
            End Select
        Else
            Dim item As strucListbox = CType(ddlBirthDateOption.SelectedItem, strucListbox)
            Select Case item.Value
                ' Burial estimates start from the death date and negate BurialDateDays. The offset
                ' therefore runs the opposite way to the death estimate, which starts from the
                ' later burial or event date. BurialDatesAfter chooses apAfter over apEstimated.
                Case ddEstimateFromDeathDate
                    txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(ReturnEstimatedDeathDate(frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathDateCause.DateGedcomValue, Opt.GetIntegerValue("BurialDateDays", CurrentEntryType) * -1, Opt.GetBooleanValue("BurialDateMonthOnly", CurrentEntryType), False, False))
                    If Opt.GetBooleanValue("BurialDatesAfter", CurrentEntryType) Then
                        ddlapprox.SelectedIndex = apAfter
                    Else
                        ddlapprox.SelectedIndex = apEstimated
                    End If
                Case ddEventDate
                    txtDateofBirth.Text = ReturnDateDescriptionFromGEDCOMDate(frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBurialDate.DateGedcomValue)
                    ddlapprox.SelectedIndex = apBlank
                Case ddEnterDate
                    ddlapprox.SelectedIndex = apEstimated
                    txtDateofBirth.Text = ""
                    txtDateofBirth.Focus()
            End Select
        End If


    End Sub

    ''' <summary>
    ''' Copies the chosen source place and address into ConBirthPlaceAddress, trimming both.
    ''' Choosing an option overwrites anything typed.
    ''' </summary>
    Private Sub ddlBirthPlaceOption_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles ddlBirthPlaceOption.SelectedIndexChanged
        If ddlBirthPlaceOption.SelectedIndex <= -1 Then Exit Sub

        Dim item As strucListbox = CType(ddlBirthPlaceOption.SelectedItem, strucListbox)

        Select Case item.Value
            Case bdBirthPlace
                ' Birth-place source for the current person, using the same mapping as
                ' DisplayBirthCheck.
                Dim ASConPlaceAddress As ASIndividualBirthPlace = Nothing
                If MIProbateMode Then
                    ASConPlaceAddress = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBirthPlace
                Else
                    Select Case CurrentIndPos
                        Case CurrentIndPersonTypeEnum.ptIndividual
                            ASConPlaceAddress = frmMain.ConIndividualBirthPlace
                        Case CurrentIndPersonTypeEnum.ptSpouse
                            ASConPlaceAddress = frmMain.ConSpouseBirthPlace
                        Case CurrentIndPersonTypeEnum.ptIndividualFather
                            ASConPlaceAddress = frmMain.conFatherBirthPlace
                        Case CurrentIndPersonTypeEnum.ptIndividualMother
                            ASConPlaceAddress = frmMain.ConMotherBirthPlace
                        Case CurrentIndPersonTypeEnum.ptIndividualSpouseFather
                            ASConPlaceAddress = frmMain.conSpouseFatherBirthPlace
                        Case CurrentIndPersonTypeEnum.ptIndividualSpouseMother
                            ASConPlaceAddress = frmMain.conSpouseMotherBirthPlace
                    End Select
                End If
                ConBirthPlaceAddress.TxtPlace.Text = ASConPlaceAddress.ConPlaceAddress.TxtPlace.Text.Trim
                ConBirthPlaceAddress.CombAddresses.Text = ASConPlaceAddress.ConPlaceAddress.CombAddresses.Text.Trim
            ' For ordinary entries, residence is offered only at position 0, so the individual's
            ' residence is the one the lists lead to here.
            Case bdResidence
                Dim ASConPlaceAddress As ASIndividualBirthPlace = Nothing
                If MIProbateMode Then
                    ASConPlaceAddress = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conResidence
                ElseIf CurrentIndPos = 0 Then
                    ASConPlaceAddress = frmMain.ConIndividualResidence
                Else
                    ASConPlaceAddress = frmMain.ConSpouseResidence
                End If
                ConBirthPlaceAddress.TxtPlace.Text = ASConPlaceAddress.ConPlaceAddress.TxtPlace.Text.Trim
                ConBirthPlaceAddress.CombAddresses.Text = ASConPlaceAddress.ConPlaceAddress.CombAddresses.Text.Trim
            ' Parent residences are offered only for entry type "02", at position 0.
            Case bdFatherResidence
                ConBirthPlaceAddress.TxtPlace.Text = frmMain.ConFatherResidence.ConPlaceAddress.TxtPlace.Text.Trim
                ConBirthPlaceAddress.CombAddresses.Text = frmMain.ConFatherResidence.ConPlaceAddress.CombAddresses.Text.Trim
            Case bdMotherResidence
                ConBirthPlaceAddress.TxtPlace.Text = frmMain.ConMotherResidence.ConPlaceAddress.TxtPlace.Text.Trim
                ConBirthPlaceAddress.CombAddresses.Text = frmMain.ConMotherResidence.ConPlaceAddress.CombAddresses.Text.Trim
            Case bdEventPlace
                ' For probate/MI the burial place's address is copied only on burial pages; birth
                ' and death pages take the place text alone.
                If MIProbateMode Then
                    'burial or cremation place for MI
                    ConBirthPlaceAddress.TxtPlace.Text = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBurialPlace.ConPlaceAddress.TxtPlace.Text.Trim
                    If _BirthMode = Modetypes.Burial Then
                        ConBirthPlaceAddress.CombAddresses.Text = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conBurialPlace.ConPlaceAddress.CombAddresses.Text.Trim
                    Else
                        ConBirthPlaceAddress.CombAddresses.Text = ""
                    End If
                Else
                    'Non-MI - assume baptism venue
                    ConBirthPlaceAddress.TxtPlace.Text = frmMain.ConPlaceAddress.TxtPlace.Text.Trim
                    ' Outside probate/MI the entry's own place is used, and its address comes
                    ' along only for entry type "04".
                    If CurrentEntryType = "04" Then
                        ConBirthPlaceAddress.CombAddresses.Text = frmMain.ConPlaceAddress.CombAddresses.Text.Trim
                    Else
                        ConBirthPlaceAddress.CombAddresses.Text = ""
                    End If
                End If
            ' The inscription location's address is copied only on burial pages.
            Case bdMILocation
                ConBirthPlaceAddress.TxtPlace.Text = frmMain.ConPlaceAddress.TxtPlace.Text.Trim
                'includes burial place for MI and monuments.  NOT cremation.
                If _BirthMode = Modetypes.Burial Then
                    ConBirthPlaceAddress.CombAddresses.Text = frmMain.ConPlaceAddress.CombAddresses.Text.Trim
                Else
                    ConBirthPlaceAddress.CombAddresses.Text = ""
                End If
            ' In probate/MI only death pages copy the death-place address.
            Case bdDeathPlace
                If MIProbateMode Then
                    ConBirthPlaceAddress.TxtPlace.Text = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathPlace.ConPlaceAddress.TxtPlace.Text.Trim
                    If _BirthMode = Modetypes.Death Then
                        ConBirthPlaceAddress.CombAddresses.Text = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathPlace.ConPlaceAddress.CombAddresses.Text.Trim
                    Else
                        ConBirthPlaceAddress.CombAddresses.Text = ""
                    End If
                Else
                    ConBirthPlaceAddress.TxtPlace.Text = frmMain.ConIndividualDeathPlace.ConPlaceAddress.TxtPlace.Text.Trim
                    ConBirthPlaceAddress.CombAddresses.Text = frmMain.ConIndividualDeathPlace.ConPlaceAddress.CombAddresses.Text.Trim
                End If
            ' "Enter place" empties both fields and puts the cursor in the place box for typing.
            Case bdEnterPlace
                ConBirthPlaceAddress.TxtPlace.Text = ""
                ConBirthPlaceAddress.CombAddresses.Text = ""
                ConBirthPlaceAddress.TxtPlace.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Sets the citation-only checkbox for this position. The first visit takes the per-entry-type
    ''' option and marks the default as set. Later visits show NewCitationOnlyEvent, which the save
    ''' routines set True only when No change was chosen with the checkbox ticked. Any other saved
    ''' choice therefore brings the checkbox back unticked.
    ''' </summary>
    Private Sub DisplayChkCreateCitation()
        If _BirthMode = Modetypes.Birth Then
            If BMDFunctions.IndividualBirthList(CurrentIndPos).NewCitationOnlyEventDefaultSet Then
                chkCreateCitation.Checked = BMDFunctions.IndividualBirthList(CurrentIndPos).NewCitationOnlyEvent
            Else
                chkCreateCitation.Checked = Opt.GetBooleanValue("BirthExistingCitation", CurrentEntryType)
                BMDFunctions.IndividualBirthList(CurrentIndPos).NewCitationOnlyEventDefaultSet = True
            End If
        ElseIf _BirthMode = Modetypes.Death Then
            If BMDFunctions.IndividualDeathList(CurrentIndPos).NewCitationOnlyEventDefaultSet Then
                chkCreateCitation.Checked = BMDFunctions.IndividualDeathList(CurrentIndPos).NewCitationOnlyEvent
            Else
                chkCreateCitation.Checked = Opt.GetBooleanValue("DeathExistingCitation", CurrentEntryType)
                BMDFunctions.IndividualDeathList(CurrentIndPos).NewCitationOnlyEventDefaultSet = True
            End If
        Else
            If BMDFunctions.IndividualBurialList(CurrentIndPos).NewCitationOnlyEventDefaultSet Then
                chkCreateCitation.Checked = BMDFunctions.IndividualBurialList(CurrentIndPos).NewCitationOnlyEvent
            Else
                chkCreateCitation.Checked = Opt.GetBooleanValue("BurialExistingCitation", CurrentEntryType)
                BMDFunctions.IndividualBurialList(CurrentIndPos).NewCitationOnlyEventDefaultSet = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores saved choices or sets defaults, words the radios for the mode, and refreshes the
    ''' checkboxes. BirthDeathBurialStr carries a space on each side, e.g. " cremation ", so it
    ''' drops straight between the words of each caption.
    ''' </summary>
    Private Sub DisplaySelectedBirthDeathOptions()
        'Temp variable to store the word death or birth for use in the options
        Dim BirthDeathBurialStr As String = " " & If(_BirthMode = Modetypes.Birth, "birth", If(_BirthMode = Modetypes.Death, "death", frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.BurialCremationType)) & " "

        'Populate the controls with the defaults (which will be blank if no selections already made) 
        If BMDOptionList(CurrentIndPos).SelectedOption > -1 Then
            ' The combos are restored first because selecting them raises their change handlers,
            ' which overwrite the date text, approximation and place fields. Those fields are then
            ' set from the slot, so text the user typed or edited survives the round trip.
            ddlBirthDateOption.SelectedIndex = BMDOptionList(CurrentIndPos).DateDDLOption
            ddlapprox.SelectedIndex = BMDOptionList(CurrentIndPos).ApproxDDLOption
            ddlBirthPlaceOption.SelectedIndex = BMDOptionList(CurrentIndPos).PlaceDDLOption
            txtDateofBirth.Text = BMDOptionList(CurrentIndPos).DateTextBox
            ConBirthPlaceAddress.TxtPlace.Text = BMDOptionList(CurrentIndPos).PlaceTextBox
            ConBirthPlaceAddress.CombAddresses.Text = BMDOptionList(CurrentIndPos).AddressTextBox

            ' Checking a radio raises RadOption_CheckedChanged, which may change checkbox enabling
            ' before the checkbox values are set just after.
            Select Case BMDOptionList(CurrentIndPos).SelectedOption
                Case 0
                    radNoChange.Checked = True
                Case 1
                    radAdditional.Checked = True
                Case 2
                    radNewUpdate.Checked = True
            End Select
            chkDate.Checked = BMDOptionList(CurrentIndPos).CheckDate
            chkPlaceAddress.Checked = BMDOptionList(CurrentIndPos).CheckPlace
            chkAge.Checked = BMDOptionList(CurrentIndPos).CheckAge
            chkCause.Checked = BMDOptionList(CurrentIndPos).CheckCause

        End If

        ' The additional-fact choice needs an existing fact and the matching multiple-events
        ' option. Burial mode never offers it.
        If CurrentHasBirthDeathFact And ((_BirthMode = Modetypes.Birth And Opt.GetBooleanValue("BirthEventsMultiple", "00")) Or _
            (_BirthMode = Modetypes.Death And Opt.GetBooleanValue("DeathEventsMultiple", "00"))) Then
            'Additional is allowed as more than one event - not available for burial
            radAdditional.Text = "Create an additional" & BirthDeathBurialStr & "fact with all suggested data"
            radAdditional.Visible = True
        Else
            radAdditional.Visible = False
        End If

        ' The wording follows whether a fact exists; with none, the update choice creates a new
        ' fact.
        If CurrentHasBirthDeathFact Then
            radNewUpdate.Text = "Update existing" & BirthDeathBurialStr & "fact with the following suggested data:"
        Else
            radNewUpdate.Text = "Create" & BirthDeathBurialStr & "fact with the following suggested data:"
        End If

        'questionable whether to tick for "do not make changes" always tick by default otherwise
        'main main entry can change from updating fact to updating the main entry after moving away
        'from the tick page of this screen
        If BMDOptionList(CurrentIndPos).SelectedOption = -1 Then
            ' First-visit defaults: an existing fact, or nothing suggested at all, selects No
            ' change; otherwise the update/create choice is selected. Example: a person with no
            ' death fact and a suggested date gets "Create death fact ..." with the date and place
            ' boxes ticked.
            If CurrentHasBirthDeathFact Or (ConBirthPlaceAddress.TxtPlace.Text = "" And ConBirthPlaceAddress.CombAddresses.Text = "" And txtDateofBirth.Text = "") Then
                radNoChange.Checked = True
            Else
                If radAdditional.Visible Then
                    radAdditional.Checked = True
                Else
                    radNewUpdate.Checked = True
                End If
            End If
            chkDate.Checked = True
            chkPlaceAddress.Checked = True
        End If

        DisplayChkCreateCitation()

        ' Called directly because setting Checked on an already checked radio raises no
        ' CheckedChanged. The checkbox and citation states must still match this page's radios.
        RadOption_CheckedChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Copies the page into its BMDOptionList slot and then into the mode's BMDFunctions entry. The
    ''' slot is written before validation, so even a rejected page keeps the user's inputs when it
    ''' is shown again. SaveCompleted reports the validation result to the caller.
    ''' </summary>
    Private Sub SaveCurrentBirthDeathBurialEntry()

        'Set up default flag values for the save
        SaveCompleted = True

        ' 0, 1 and 2 match the cases in DisplaySelectedBirthDeathOptions.
        If radNoChange.Checked Then
            BMDOptionList(CurrentIndPos).SelectedOption = 0
        ElseIf radAdditional.Checked Then
            BMDOptionList(CurrentIndPos).SelectedOption = 1
        Else
            BMDOptionList(CurrentIndPos).SelectedOption = 2
        End If
        ' Checkbox states are stored even when the boxes are hidden or disabled, so the slot
        ' mirrors exactly what the controls held.
        BMDOptionList(CurrentIndPos).CheckDate = chkDate.Checked
        BMDOptionList(CurrentIndPos).CheckPlace = chkPlaceAddress.Checked
        BMDOptionList(CurrentIndPos).CheckAge = chkAge.Checked
        BMDOptionList(CurrentIndPos).CheckCause = chkCause.Checked
        BMDOptionList(CurrentIndPos).DateDDLOption = ddlBirthDateOption.SelectedIndex
        BMDOptionList(CurrentIndPos).ApproxDDLOption = ddlapprox.SelectedIndex
        BMDOptionList(CurrentIndPos).PlaceDDLOption = ddlBirthPlaceOption.SelectedIndex
        BMDOptionList(CurrentIndPos).DateTextBox = txtDateofBirth.Text.Trim
        BMDOptionList(CurrentIndPos).PlaceTextBox = ConBirthPlaceAddress.TxtPlace.Text.Trim
        BMDOptionList(CurrentIndPos).AddressTextBox = ConBirthPlaceAddress.CombAddresses.Text.Trim

        ' Each mode writes to its own BMDFunctions list at the same position.
        If _BirthMode = Modetypes.Birth Then
            SaveCurrentBirthEntry()
        ElseIf _BirthMode = Modetypes.Death Then
            SaveCurrentDeathEntry()
        Else
            SaveCurrentBurialEntry()
        End If

    End Sub

    Private Sub SaveCurrentBirthEntry()
        Dim CurrentEvent As clsBMD.clsBirthDeathBurialDetails
        ' Writes into this position's entry in BMDFunctions.IndividualBirthList.
        CurrentEvent = BMDFunctions.IndividualBirthList(CurrentIndPos)

        'Assign the values to the event from the dialog box controls for date, place and address.
        CurrentEvent.EventPlace = ConBirthPlaceAddress.TxtPlace.Text.Trim
        CurrentEvent.EventAddress = ConBirthPlaceAddress.CombAddresses.Text.Trim
        ' Stored in normalised GEDCOM form; the qualifier prefix is added further down once the
        ' date has been validated. Place and address are stored whichever option is chosen, and
        ' the flags below say which parts apply.
        CurrentEvent.EventDate = NormaliseToStandardGEDCOMDate(txtDateofBirth.Text.Trim)

        'Set the new event fact settings to false as default and enable as required
        CurrentEvent.NewEventDateCreate = False
        CurrentEvent.NewEventPlaceCreate = False
        CurrentEvent.NewAdditionalEventCreate = False
        CurrentEvent.NewCitationOnlyEvent = False

        ' Additional always takes both date and place, and update takes only the ticked parts. No
        ' change records a citation request only when that checkbox is enabled and ticked.
        If radAdditional.Checked Then
            'Create a new additional fact with date and place 
            CurrentEvent.NewAdditionalEventCreate = True
            CurrentEvent.NewEventDateCreate = True
            CurrentEvent.NewEventPlaceCreate = True
        ElseIf radNewUpdate.Checked Then
            'Create new fact if there isn't one, otherwise create date and/or plcae as checked.
            If chkDate.Checked Then
                CurrentEvent.NewEventDateCreate = True
            End If
            If chkPlaceAddress.Checked Then
                CurrentEvent.NewEventPlaceCreate = True
            End If
        ElseIf chkCreateCitation.Enabled And chkCreateCitation.Checked Then
            'Just citation - set flag so that the saved event will be updated with just a citation.
            CurrentEvent.NewCitationOnlyEvent = True
        End If

        ' Date validation runs only when the date is going to be written. A failure clears all
        ' three create flags and sets SaveCompleted False, keeping the user on the page.
        If CurrentEvent.NewEventDateCreate Then
            'Validate and standardise the date
            If txtDateofBirth.Text.Trim = "" Or Not TryNormaliseToStandardGEDCOMDate(txtDateofBirth.Text, False) Then
                ASMessageBox("Date of birth is not valid, please re-enter", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, Nothing)
                CurrentEvent.NewEventDateCreate = False
                CurrentEvent.NewEventPlaceCreate = False
                CurrentEvent.NewAdditionalEventCreate = False
                SaveCompleted = False
            Else
                Dim result As String = NormaliseToStandardGEDCOMDate(txtDateofBirth.Text)

                'Validate against date of baptism
                Dim ValidationError As Boolean = False
                Dim OutEarliestdt As Date
                Dim OutLatestdt As Date
                ' ReturnEarliestLatestDate gives the earliest and latest days a partial date can
                ' cover. The earliest birth day is compared with the latest baptism day, so only a
                ' birth that cannot fall on or before the baptism triggers the warning. Example:
                ' birth "1850" against baptism "MAR 1849" warns, and birth "1849" does not.
                ReturnEarliestLatestDate(result, OutEarliestdt, OutLatestdt)
                ' Applies only to the individual of an entry of type "02".
                If CurrentEntryType = "02" And CurrentIndPos = 0 Then
                    Dim EvEarliestdt As Date
                    Dim EvLatestdt As Date
                    ReturnEarliestLatestDate(frmMain.ConEventDate.DateGedcomValue, EvEarliestdt, EvLatestdt)
                    ' OK keeps the date; Cancel clears the flags and stays on the page.
                    If OutEarliestdt > EvLatestdt Then
                        If ASMessageBox("This birth date appears to be later than the date of baptism " & _
                                ReturnDateDescriptionFromGEDCOMDate(frmMain.ConEventDate.DateGedcomValue) & ". Are you sure want to do this?", _
                                "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing) = DialogResult.Cancel Then
                            ValidationError = True
                            CurrentEvent.NewEventDateCreate = False
                            CurrentEvent.NewEventPlaceCreate = False
                            CurrentEvent.NewAdditionalEventCreate = False
                            SaveCompleted = False
                        End If
                    End If
                End If

                If Not ValidationError Then
                    'If the quarter date qualifier is entered but the date is not a quarter date then the options are
                    'to reject the entry or convert the quarter date qualifier to one of the other options
                    If ConvertToQDateIfPossible(result) <> result And ddlapprox.SelectedIndex <> apBlank Then
                        ' A date that ConvertToQDateIfPossible would change cannot carry a
                        ' qualifier, so any approximation other than blank refuses the save.
                        ASMessageBox("It is not possible to have a date qualifier (about, estimated, calculated, after, before) for a quarter date.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                        SaveCompleted = False
                        CurrentEvent.NewEventDateCreate = False
                        CurrentEvent.NewEventPlaceCreate = False
                        CurrentEvent.NewAdditionalEventCreate = False
                        SaveCompleted = False
                    Else

                        ' The qualifier is prefixed to the uppercased date, so apAbout puts "ABT "
                        ' in front of it.
                        CurrentEvent.EventDate = CurrentEvent.EventDate.ToUpper
                        If ddlapprox.SelectedIndex = apAbout Then
                            CurrentEvent.EventDate = "ABT " & CurrentEvent.EventDate
                        ElseIf ddlapprox.SelectedIndex = apEstimated Then
                            CurrentEvent.EventDate = "EST " & CurrentEvent.EventDate
                        ElseIf ddlapprox.SelectedIndex = apCalculated Then
                            CurrentEvent.EventDate = "CAL " & CurrentEvent.EventDate
                        ElseIf ddlapprox.SelectedIndex = apAfter Then
                            CurrentEvent.EventDate = "AFT " & CurrentEvent.EventDate
                        ElseIf ddlapprox.SelectedIndex = apBefore Then
                            CurrentEvent.EventDate = "BEF " & CurrentEvent.EventDate
                        End If

                    End If
                End If

            End If
        End If

        ' Only drops the local reference.
        CurrentEvent = Nothing

    End Sub

    Private Sub SaveCurrentDeathEntry()
        Dim CurrentEvent As clsBMD.clsBirthDeathBurialDetails
        ' Same flow as the birth save, plus age and cause. The qualifier is added to a display
        ' description of the date rather than to its GEDCOM form.
        CurrentEvent = BMDFunctions.IndividualDeathList(CurrentIndPos)

        CurrentEvent.EventPlace = ConBirthPlaceAddress.TxtPlace.Text.Trim
        CurrentEvent.EventAddress = ConBirthPlaceAddress.CombAddresses.Text.Trim
        CurrentEvent.EventDate = ReturnDateDescriptionFromGEDCOMDate(NormaliseToStandardGEDCOMDate(txtDateofBirth.Text.Trim))

        'Set the new event fact settings to false as default and enable as required
        CurrentEvent.NewEventDateCreate = False
        CurrentEvent.NewEventPlaceCreate = False
        CurrentEvent.NewAdditionalEventCreate = False

        'Default age and cause to blank
        CurrentEvent.EventAge = ""
        CurrentEvent.EventCause = ""

        'New event to be initialised
        CurrentEvent.NewCitationOnlyEvent = False

        Dim EventAge As String = ""
        Dim EventCause As String = ""
        ' Age and cause come from the probate/MI record for "07"/"08" and from the main form's
        ' individual otherwise. Age is read in its GEDCOM form.
        If CurrentEntryType = "08" Or CurrentEntryType = "07" Then
            EventAge = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conAgeBirthDay.AgeGedcom
            EventCause = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conDeathDateCause.txtCause.Text.Trim
        Else
            EventAge = frmMain.ConIndividualAgeBirthDay.AgeGedcom
            EventCause = frmMain.ConCauseofDeath.txtCause.Text.Trim
        End If

        If radAdditional.Checked Then
            'Create a new additional fact with date and place 
            CurrentEvent.NewAdditionalEventCreate = True
            CurrentEvent.NewEventDateCreate = True
            CurrentEvent.NewEventPlaceCreate = True
            CurrentEvent.NewAdditionalEventCreate = True
            ' For an additional fact, age and cause are copied whenever their checkboxes are
            ' visible, ticked or not. For an update they are copied only when ticked.
            If chkAge.Visible Then
                CurrentEvent.EventAge = EventAge
            End If
            If chkCause.Visible Then
                CurrentEvent.EventCause = EventCause
            End If
        ElseIf radNewUpdate.Checked Then
            'Create new fact if there isn't one, otherwise create date and/or place as checked.
            If chkDate.Checked Then
                CurrentEvent.NewEventDateCreate = True
            End If
            If chkPlaceAddress.Checked Then
                CurrentEvent.NewEventPlaceCreate = True
            End If
            If chkAge.Checked Then
                CurrentEvent.EventAge = EventAge
            End If
            If chkCause.Checked Then
                CurrentEvent.EventCause = EventCause
            End If
        ElseIf chkCreateCitation.Enabled And chkCreateCitation.Checked Then
            'Just citation - set flag so saved event will be updated with just a citation
            CurrentEvent.NewCitationOnlyEvent = True
        End If

        ' Same validation as the birth save, without the baptism comparison.
        If CurrentEvent.NewEventDateCreate Then
            'Validate and standardise the date
            If txtDateofBirth.Text.Trim = "" Or Not TryNormaliseToStandardGEDCOMDate(txtDateofBirth.Text, False) Then
                ASMessageBox("Date of death is not valid, please re-enter or untick the option to save the date.", _
                        "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, Nothing)
                CurrentEvent.NewEventDateCreate = False
                CurrentEvent.NewEventPlaceCreate = False
                CurrentEvent.NewAdditionalEventCreate = False
                SaveCompleted = False
            Else
                ' On success the date box is rewritten in normalised form, which is what a later
                ' visit to this page will show.
                txtDateofBirth.Text = NormaliseToStandardGEDCOMDate(txtDateofBirth.Text)
                'If the quarter date qualifier is entered but the date is not a quarter date then the options are
                'to convert the date to a quarter date, reject the entry or convert the quarter date qualifier to one of the other options
                If ConvertToQDateIfPossible(txtDateofBirth.Text) <> txtDateofBirth.Text And ddlapprox.SelectedIndex <> apBlank Then
                    ' On refusal the date box is also switched to the quarter form, so the user
                    ' sees the date as it would be stored and can blank the approximation.
                    ASMessageBox("It is not possible to have a date qualifier (about, estimated, calculated, after, before) for a quarter date.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                    SaveCompleted = False
                    CurrentEvent.NewEventDateCreate = False
                    CurrentEvent.NewEventPlaceCreate = False
                    CurrentEvent.NewAdditionalEventCreate = False
                    SaveCompleted = False
                    'Change over to quarter date - above check will have identified which one for future modifications
                    txtDateofBirth.Text = ConvertToQDateIfPossible(txtDateofBirth.Text)
                Else
                    ' The qualifier is added as in the birth save.
                    CurrentEvent.EventDate = CurrentEvent.EventDate.ToUpper
                    If ddlapprox.SelectedIndex = apAbout Then
                        CurrentEvent.EventDate = "ABT " & CurrentEvent.EventDate
                    ElseIf ddlapprox.SelectedIndex = apEstimated Then
                        CurrentEvent.EventDate = "EST " & CurrentEvent.EventDate
                    ElseIf ddlapprox.SelectedIndex = apCalculated Then
                        CurrentEvent.EventDate = "CAL " & CurrentEvent.EventDate
                    ElseIf ddlapprox.SelectedIndex = apAfter Then
                        CurrentEvent.EventDate = "AFT " & CurrentEvent.EventDate
                    ElseIf ddlapprox.SelectedIndex = apBefore Then
                        CurrentEvent.EventDate = "BEF " & CurrentEvent.EventDate
                    End If
                End If
            End If
        End If

        CurrentEvent = Nothing

    End Sub

    Private Sub SaveCurrentBurialEntry()

        Dim CurrentEvent As clsBMD.clsBirthDeathBurialDetails
        ' Like the death save, except that age always comes from the probate/MI record and no
        ' cause is stored.
        CurrentEvent = BMDFunctions.IndividualBurialList(CurrentIndPos)

        CurrentEvent.EventPlace = ConBirthPlaceAddress.TxtPlace.Text.Trim
        CurrentEvent.EventAddress = ConBirthPlaceAddress.CombAddresses.Text.Trim
        CurrentEvent.EventDate = ReturnDateDescriptionFromGEDCOMDate(NormaliseToStandardGEDCOMDate(txtDateofBirth.Text.Trim))

        'Set the new event fact settings to false as default and enable as required
        CurrentEvent.NewEventDateCreate = False
        CurrentEvent.NewEventPlaceCreate = False
        CurrentEvent.NewAdditionalEventCreate = False

        'Default age and cause to blank
        CurrentEvent.EventAge = ""
        CurrentEvent.EventCause = ""

        'New event to be initialised
        CurrentEvent.NewCitationOnlyEvent = False

        If radAdditional.Checked Then
            'Create a new additional fact with date and place 
            CurrentEvent.NewAdditionalEventCreate = True
            CurrentEvent.NewEventDateCreate = True
            CurrentEvent.NewEventPlaceCreate = True
            CurrentEvent.NewAdditionalEventCreate = True
            ' Age goes on an additional fact whenever chkAge is visible.
            If chkAge.Visible Then CurrentEvent.EventAge = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conAgeBirthDay.AgeGedcom
        ElseIf radNewUpdate.Checked Then
            'Create new fact if there isn't one, otherwise create date and/or place as checked.
            If chkDate.Checked Then
                CurrentEvent.NewEventDateCreate = True
            End If
            If chkPlaceAddress.Checked Then
                CurrentEvent.NewEventPlaceCreate = True
            End If
            If chkAge.Checked Then
                CurrentEvent.EventAge = frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.conAgeBirthDay.AgeGedcom
            End If
        ElseIf chkCreateCitation.Enabled And chkCreateCitation.Checked Then
            'Just citation
            CurrentEvent.NewCitationOnlyEvent = True
        End If

        ' Validation and qualifier handling match the death save, with the message naming burial
        ' or cremation.
        If CurrentEvent.NewEventDateCreate Then
            'Validate and standardise the date
            If txtDateofBirth.Text.Trim = "" Or Not TryNormaliseToStandardGEDCOMDate(txtDateofBirth.Text, False) Then
                ASMessageBox("Date of " & frmMain.conProbateMI.Individuals(CurrentIndPos).conInd.BurialCremationType & " is not valid, please re-enter", _
                        "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, Nothing)
                CurrentEvent.NewEventDateCreate = False
                CurrentEvent.NewEventPlaceCreate = False
                CurrentEvent.NewAdditionalEventCreate = False
                SaveCompleted = False
            Else
                txtDateofBirth.Text = NormaliseToStandardGEDCOMDate(txtDateofBirth.Text)
                'If the quarter date qualifier is entered but the date is not a quarter date then the options are
                'to convert the date to a quarter date, reject the entry or convert the quarter date qualifier to one of the other options
                If ConvertToQDateIfPossible(txtDateofBirth.Text) <> txtDateofBirth.Text And ddlapprox.SelectedIndex <> apBlank Then
                    ASMessageBox("It is not possible to have a date qualifier (about, estimated, calculated, after, before) for a quarter date.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                    SaveCompleted = False
                    CurrentEvent.NewEventDateCreate = False
                    CurrentEvent.NewEventPlaceCreate = False
                    CurrentEvent.NewAdditionalEventCreate = False
                    SaveCompleted = False
                    'Change over to quarter date - above check will have identified which one for future modifications
                    txtDateofBirth.Text = ConvertToQDateIfPossible(txtDateofBirth.Text)
                Else
                    CurrentEvent.EventDate = CurrentEvent.EventDate.ToUpper
                    If ddlapprox.SelectedIndex = apAbout Then
                        CurrentEvent.EventDate = "ABT " & CurrentEvent.EventDate
                    ElseIf ddlapprox.SelectedIndex = apEstimated Then
                        CurrentEvent.EventDate = "EST " & CurrentEvent.EventDate
                    ElseIf ddlapprox.SelectedIndex = apCalculated Then
                        CurrentEvent.EventDate = "CAL " & CurrentEvent.EventDate
                    ElseIf ddlapprox.SelectedIndex = apAfter Then
                        CurrentEvent.EventDate = "AFT " & CurrentEvent.EventDate
                    ElseIf ddlapprox.SelectedIndex = apBefore Then
                        CurrentEvent.EventDate = "BEF " & CurrentEvent.EventDate
                    End If
                End If
            End If
        End If

        CurrentEvent = Nothing

    End Sub

    ''' <summary>
    ''' Called once from Load. The three inner panels share the sub-panel colour.
    ''' </summary>
    Private Sub SetColours()

        Me.BackColor = ColourSchemeCurrent.ColourForm

        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
        panIndividual.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanSuggestedBirthDetails.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanOptions.BackColor = ColourSchemeCurrent.ColourSubPanel

    End Sub

    ''' <summary>
    ''' Closes without saving the current page, so Cancelled stays True. Entries already written to
    ''' BMDFunctions by earlier Next or Previous steps remain as written.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves this page first; a failed save keeps the user on it.
    ''' </summary>
    Private Sub cmdPrev_Click(sender As Object, e As EventArgs) Handles cmdPrev.Click
        IncrementIndividualID(False)

    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        IncrementIndividualID(True)
    End Sub

    ''' <summary>
    ''' Saves the current page; earlier pages were saved as the user moved past them. Only a save
    ''' with no validation failure clears Cancelled and closes the dialog.
    ''' </summary>
    Private Sub cmdFinish_Click(sender As Object, e As EventArgs) Handles cmdFinish.Click
        SaveCurrentBirthDeathBurialEntry()
        If SaveCompleted Then
            Me.Cancelled = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows and enables the date, place, age and cause checkboxes. Date and place follow
    ''' checkenabled. Age and cause are visible only on death pages for position 0 of entry type
    ''' "05" and on probate/MI death and burial pages (age only for burial). Even then they stay
    ''' disabled when no age or cause is suggested. Everywhere else they are hidden and unticked, so
    ''' the saves never copy age or cause.
    ''' </summary>
    Private Sub EnableDisableCheckBoxes(checkenabled As Boolean)
        'Set up age and death options (probate MI only)
        Dim ageenabled As Boolean = False
        Dim causeenabled As Boolean = False
        If CurrentEntryType = "05" And _BirthMode = Modetypes.Death And CurrentIndPos = 0 Then
            'Search record where spouse is father and not linked
            chkAge.Visible = True
            chkCause.Visible = True
            ageenabled = True
            causeenabled = True
        ElseIf MIProbateMode And _BirthMode = Modetypes.Death Then
            chkAge.Visible = True
            chkCause.Visible = True
            ageenabled = True
            causeenabled = True
        ElseIf MIProbateMode And _BirthMode = Modetypes.Burial Then
            chkAge.Visible = True
            chkCause.Visible = False
            ageenabled = True
            causeenabled = False
        Else
            chkAge.Visible = False
            chkCause.Visible = False
            chkAge.Checked = False
            chkCause.Checked = False
        End If
        ' Date and place can be toggled only while the update/create choice is selected.
        chkDate.Enabled = checkenabled
        chkPlaceAddress.Enabled = checkenabled
        chkAge.Enabled = checkenabled And ageenabled
        chkCause.Enabled = checkenabled And causeenabled
        ' Example: a probate/MI death page with a cause but no age leaves chkCause usable and
        ' chkAge visible but disabled.
        If chkAge.Enabled And LabDisplayDeathAge.Text = "" Then
            'Don't allow to tick "age at death" if there is no age
            chkAge.Enabled = False
        End If
        If chkCause.Enabled And LabDisplayDeathCause.Text = "" Then
            'Don't allow to tick "cause of death" if there is no cause
            chkCause.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Runs for every radio that changes state, including the one being unticked.
    ''' DisplaySelectedBirthDeathOptions also calls it directly once per page.
    ''' </summary>
    Private Sub RadOption_CheckedChanged(sender As Object, e As EventArgs) Handles radNoChange.CheckedChanged, radNewUpdate.CheckedChanged, radAdditional.CheckedChanged
        EnableDisableCheckBoxes(radNewUpdate.Checked)

        ' The citation-only checkbox exists only alongside No change. With any other choice it is
        ' hidden, not just greyed out.
        chkCreateCitation.Enabled = radNoChange.Checked
        chkCreateCitation.Visible = chkCreateCitation.Enabled

    End Sub

    ''' <summary>
    ''' Opens the help topic for the current mode.
    ''' </summary>
    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        'get current help item
        If _BirthMode = Modetypes.Birth Then
            ShowHelp("45", HelpNavigator.Topic, True)
        ElseIf _BirthMode = Modetypes.Death Then
            ShowHelp("47", HelpNavigator.Topic, True)
        Else
            ShowHelp("48", HelpNavigator.Topic, True)
        End If
    End Sub

    Private Sub frmBMDBirths_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The handler method is passed by its name as a string, so this string must change too if
        ' ConBirthPlaceAddress_DpiChangedAfterParent is renamed.
        AddDpiHandler(Me, "ConBirthPlaceAddress_DpiChangedAfterParent", "DpiChangedAfterParent", ConBirthPlaceAddress)
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)

        SetColours()

        SetFormFont(Me, ASFont, False)

        SetIcon(Me)

        ' Layout runs last, after colours, font and icon are applied, and after ShowDialog has
        ' already filled the first page.
        SetSizeAndPosition()

    End Sub

    ''' <summary>
    ''' Centres the dialog over frmMain. Each dimension of this form is scaled by frmMain's DPI over
    ''' this form's DPI before being halved. At equal DPI, with frmMain at X 100 and 1000 wide and
    ''' this form 400 wide, X becomes 100 + 500 - 200 = 400.
    ''' </summary>
    Private Sub frmBMDBirths_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Dim f1dpi = GetFormDpi(Me)
        Dim f2dpi = GetFormDpi(frmMain)

        Me.Location = New Point(frmMain.Location.X + ((frmMain.Width / 2) - (Me.Width * f2dpi / f1dpi / 2)),
                                frmMain.Location.Y + ((frmMain.Height / 2) - (Me.FirstShownHeight * f2dpi / f1dpi / 2)))

        MoveMouseOverDefaultButtonIfRequired(Me)

    End Sub

    ''' <summary>
    ''' When the place control reports a DPI change, this reruns the layout and the place control
    ''' sizing, then repaints the control.
    ''' </summary>
    Private Sub ConBirthPlaceAddress_DpiChangedAfterParent(sender As Object, e As EventArgs)
        SetSizeAndPosition()
        SetControlSizeToRight(ConBirthPlaceAddress, 10)
        ConBirthPlaceAddress.Refresh()
    End Sub

End Class
