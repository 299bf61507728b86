Public Class frmCensusBirths
    Private CurrentIndPos As Integer = 0                                                    'position within the array BirthChecks of the individual whose birth date is currently displayed 
    Private BirthChecks As New System.Collections.Generic.List(Of Integer)                  'array holding the position in the censusinds colleciton of the individuals whose births need checked
    Private RequestsCount As Integer = 0                                                    'count of number of requests to check house number
    Private CurrentBirthEntry As EnumBirthEntry                                             'entry type code (i.e. which fields are set and which aren't)
    Private chosenind As modSourceCensusRoutines.CensusIndividual                           'individual currently being processed
    Private CurrentCensusBirthDate As String = ""                                           'temporary variables on which to write dates determined 
    Private CurrentCensusBirthPlace As String = ""                                          'temporary variables on which to write places determined 

    Private Sub frmCensusBirths_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview is on for this form, so F1 reaches it even while a child control has focus.
        If e.KeyCode = Keys.F1 Then                                                         'help
            cmdHelp_Click(sender, Nothing)
        End If
    End Sub

    Private Sub frmCensusBirths_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)

        ' The place box shares the main form's place handlers for arrow-key navigation through
        ' places.
        AddHandler txtCensusBirthPlace.KeyDown, AddressOf frmMain.ConPlaceAddress.TxtPlaceHandler_KeyDown  'pick up arrow keys to moce through places
        AddHandler txtCensusBirthPlace.KeyUp, AddressOf frmMain.ConPlaceAddress.TxtPlaceHandler_KeyUp

        ' DisplayBirthCheck reads BirthChecks(0), so this form should be opened only when at least
        ' one matched individual needs a birth check.
        InitialiseBirthChecks()
        DisplayBirthCheck()

    End Sub

    ''' <summary>
    ''' initialises global variables with appropriate birth checks for each individual
    ''' </summary>
    Private Sub InitialiseBirthChecks()
        BirthChecks.Clear()
        CurrentIndPos = 0

        For i = 0 To CensusIndividuals.Count - 1                                                ''create array of individuals needing birth dates
            Dim CIND As CensusIndividual = CensusIndividuals(i)
            If CIND.ID = -1 Then Continue For                                               'if not matched move onto next individual

            ' OrElse means the age or birth date request is evaluated only when the place request
            ' returns False.
            If BirthEventsPlaceRequest(CIND, i) OrElse BirthEventsAgeOrBirthDateRequest(CIND, i) Then                'individual needs birth check
                RequestsCount += 1
                BirthChecks.Add(i)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' update individual's birth entry to key public variables and update screen with information ready for choosing
    ''' assumes user choices are recorded against the CensusIndividual records (rather than being processed immediately)
    ''' </summary>
    Private Sub DisplayBirthCheck()

        ' The entry type is reset so the classification below starts fresh for each individual
        ' displayed.
        CurrentBirthEntry = EnumBirthEntry.NotSet                                               ' initialise entry type
        EnableDisableButtons()

        chosenind = CensusIndividuals(BirthChecks(CurrentIndPos))                               ' individual whose address is being checked
        labIndName.Text = GL.NameForenamesSurnameID(chosenind.ID, Opt.GetBooleanValue("Custom ID", "00"), "")   'display their name

        'get birth event facts recorded in ancestral sources for the individual
        Dim lstBirths As List(Of clsGEDCOMTree.Factstruc) = GL.GetFactsForIndividual(chosenind.ID, "BIRT")
        If lstBirths IsNot Nothing AndAlso lstBirths.Count > 0 Then                             'birth event found

            ' Only the first fact returned is shown and classified; any further birth facts are
            ' not looked at here.
            Dim birth1 = lstBirths(0)                                                               'get earliest birth event

            Dim BirthDateinAS = ReturnDateDescriptionFromGEDCOMDate(birth1.FactDate)                'examine the date field if recorded
            If BirthDateinAS = "" Then                                                              'birth date not recorded
                LabBirthDate.Text = "<not recorded>"
                CurrentBirthEntry = EnumBirthEntry.NoBirthDate
            Else                                                                                    'birth date recorded
                LabBirthDate.Text = BirthDateinAS
            End If

            ' The date and place together give the entry type. Both blank gives
            ' NoBirthPlaceorDate, a blank date alone gives NoBirthDate, a blank place alone gives
            ' NoBirthPlace, and neither blank gives BirthDateandPlace.
            If birth1.Place = "" Then                                                               'birth place not recorded
                LabBirthPlace.Text = "<not recorded>"
                If CurrentBirthEntry = EnumBirthEntry.NoBirthDate Then
                    CurrentBirthEntry = EnumBirthEntry.NoBirthPlaceorDate
                Else
                    CurrentBirthEntry = EnumBirthEntry.NoBirthPlace
                End If
            Else                                                                                    'birth place recorded
                ' A Label treats a single & as a mnemonic marker, so it is doubled to show
                ' literally. "Bath & Wells" becomes "Bath && Wells".
                LabBirthPlace.Text = birth1.Place.Replace("&", "&&")
                If CurrentBirthEntry = EnumBirthEntry.NotSet Then
                    CurrentBirthEntry = EnumBirthEntry.BirthDateandPlace
                End If
            End If

            LabBirthDetails.Visible = False
            PanBirthDetails.Visible = True

        Else                                                                                    'no birth event
            CurrentBirthEntry = EnumBirthEntry.NoBirthEvent
            LabBirthDetails.Visible = True
            PanBirthDetails.Visible = False
        End If


        DisplayCensusBirthDetails()                                                             'show the censusbirthdetails

        DisplayOptionButtons()                                                                  'show the option buttons

    End Sub

    ''' <summary>
    ''' includes logic to process the information on the census row and if date is blank or unusable, then to look at the age fields and return a birthdate 
    ''' note this is at start of a web of logic - a displayed census date is used to calculate a birthdate (based on the age in the census) and an estimated deathdate
    ''' So if the deathdate is used as a birthdate in question, the birthdate could be incorrected displayed and if used could lead to erroneous estiamtes of other birth questions in this census 
    ''' </summary>
    Private Sub DisplayCensusBirthDetails()
        'get charecteristics that determine actions
        Dim CensusBirthPlace = Trim(ReturnCensusColumnValue(CurrentCensus, BirthChecks(CurrentIndPos), EnumCensusColumns.cPlaceOfBirth))
        ' For the marker value, the user types the place. CurrentCensusBirthPlace is left blank so
        ' that the save takes the text box contents instead.
        If CensusBirthPlace = CensusColumnRogueValue Then                                   'do we want a birthplace?
            ' Puts back a place typed on an earlier visit to this individual.
            If Not chosenind.NewBirthPlace = "" Then txtCensusBirthPlace.Text = chosenind.NewBirthPlace Else txtCensusBirthPlace.Text = ""
            LabCensusBirthPlace.Visible = False
            txtCensusBirthPlace.Visible = True
            CurrentCensusBirthPlace = ""
        Else
            LabCensusBirthPlace.Text = CensusBirthPlace.Replace("&", "&&")
            LabCensusBirthPlace.Visible = True
            txtCensusBirthPlace.Visible = False
            CurrentCensusBirthPlace = CensusBirthPlace
        End If

        Dim DateRounded As Boolean = False
        Dim DateNextBirthday As Boolean = False

        Dim CensusBirthDate = Trim(ReturnCensusColumnValue(CurrentCensus, BirthChecks(CurrentIndPos), EnumCensusColumns.cBirthDate))
        If CensusBirthDate <> "" And Not CensusBirthDate = CensusColumnRogueValue Then
            ' The age columns are consulted only when the date column is blank or the marker. A
            ' date that cannot be normalised leaves the birth date blank.
            If TryNormaliseToStandardGEDCOMDate(CensusBirthDate, False) Then                                                'if the date is a standardGEDCOMdate or can be normalised into one use it
                CensusBirthDate = NormaliseToStandardGEDCOMDate(CensusBirthDate)
            Else
                CensusBirthDate = ""                                                                                        'else assume nothing worth converting if normalise fails - setting to blank forces test for age
            End If
        Else
            ' Age columns are tried in the order exact, rounded, then age next birthday. At most
            ' one of the two flags is set, telling ReturnBirthDate how to read the age.
            Dim CensusAge = Trim(ReturnCensusColumnValue(CurrentCensus, BirthChecks(CurrentIndPos), EnumCensusColumns.cAge))  'get the exact age in the age column
            If CensusAge = CensusColumnRogueValue Or CensusAge = "" Then                                                                 'if the exact age column is not  usable get the rounded age column
                CensusAge = Trim(ReturnCensusColumnValue(CurrentCensus, BirthChecks(CurrentIndPos), EnumCensusColumns.cAgeRounded))
                If CensusAge = CensusColumnRogueValue Or CensusAge = "" Then                                                             'if the rounded age column is not usable get the next bday age column
                    CensusAge = Trim(ReturnCensusColumnValue(CurrentCensus, BirthChecks(CurrentIndPos), EnumCensusColumns.cAgeNextBirthday))
                    If CensusAge = CensusColumnRogueValue Or CensusAge = "" Then
                        CensusAge = ""                                                                                      'age is just assumed to have no usable data

                    Else
                        DateNextBirthday = True
                    End If
                Else
                    DateRounded = True
                End If
            End If
            ' These two fields are written to the individual only when the birth date has to come
            ' from an age.
            chosenind.CensusBirthPlace = CensusBirthPlace
            chosenind.CensusAge = CensusAge
            CensusBirthDate = ReturnBirthDate(frmMain.txtcensusdate.Text, CensusAge, DateRounded, DateNextBirthday)         'if the date is unusable but age is estimate the date based on this age and date
            ' An age-derived date is marked as a GEDCOM calculated date, so a result of "1841"
            ' becomes "CAL 1841". A result starting with BET is already a range and is left as it
            ' is.
            If CensusBirthDate <> "" AndAlso CensusBirthDate.Substring(0, 3) <> "BET" Then CensusBirthDate = "CAL " & CensusBirthDate  'if age calculated date then ensure its treated as a calculate
        End If

        'now display birthdate/place
        Dim CensusBirthDateDisplay As String = ""

        ' This holds the GEDCOM form, or blank, and SaveCurrentBirthEntry copies it unchanged into
        ' NewBirthDate. The description form is used only for display.
        CurrentCensusBirthDate = CensusBirthDate
        If CensusBirthDate = "" Then                                                                    'no census data to calculate birthdate
            CensusBirthDateDisplay = "<No census data available to calculate birthdate>"
        Else                                                                                            'display any census date found
            CensusBirthDateDisplay = ReturnDateDescriptionFromGEDCOMDate(CensusBirthDate)
        End If
        LabCensusBirthDate.Text = CensusBirthDateDisplay

    End Sub

    ''' <summary>
    ''' displays and sets associated key public variables for the choice to create a citation to the existing birth event.
    ''' two issues are first whether either display or set a value at all and if so whether to set it as ahecked value or unchecked value
    ''' </summary>
    ''' <param name="KeepExistingPos">integer identifying which keep existing option is chosen- 1:No birth, 2:Replace date 3:Replace place 4:Keep everything</param>
    Private Sub DisplayChkCreateCitation(KeepExistingPos As Integer)
        If KeepExistingPos = -1 Then                                                                        'no option chosen, so cannot display 
            chkCreateCitation.Checked = False
            chkCreateCitation.Visible = False
            chkCreateCitation.Enabled = False
        Else
            ' The BirthExistingCitation setting gives the starting tick only once for each
            ' individual. After that, the value saved for that individual is shown.
            If chosenind.NewCitationOnlyBirthEventDefaultSet Then
                chkCreateCitation.Checked = chosenind.NewCitationOnlyBirthEvent
            Else
                chkCreateCitation.Checked = Opt.GetBooleanValue("BirthExistingCitation", "01")      'starts default answer on as same as last birth check
                chosenind.NewCitationOnlyBirthEventDefaultSet = True
            End If

            If KeepExistingPos = 2 Then
                chkCreateCitation.Top = RadOption2.Top
                ' The checkbox sits to the right of the keep option, using its own height as the
                ' gap. A radio button at Left 21 and Width 300, with a checkbox 17 high, puts it
                ' at Left 338.
                chkCreateCitation.Left = RadOption2.Left + RadOption2.Width + chkCreateCitation.Height
            ElseIf KeepExistingPos = 3 Then
                chkCreateCitation.Top = RadOption3.Top
                chkCreateCitation.Left = RadOption3.Left + RadOption3.Width + chkCreateCitation.Height
            ElseIf KeepExistingPos = 4 Then
                chkCreateCitation.Top = RadOption4.Top
                chkCreateCitation.Left = RadOption4.Left + RadOption4.Width + chkCreateCitation.Height
            End If
            ' The checkbox is shown and enabled only while the keep option is the chosen one.
            If chosenind.ChosenBirthEntryOption = KeepExistingPos Then
                chkCreateCitation.Visible = True
                chkCreateCitation.Enabled = True                                                            'show the option and allow the user to set
            Else
                chkCreateCitation.Visible = False
                chkCreateCitation.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' to ensure all the radio options are displayed then selected correctly based on what setting the current entryin feeding into BirthEntryType
    ''' </summary>
    Private Sub DisplayOptionButtons()
        Select Case CurrentBirthEntry   'a sanity test only since all settings should be recognised, but code protects for an unset state
            Case = EnumBirthEntry.NotSet
                Exit Sub
            Case = EnumBirthEntry.NoBirthEvent
                RadOption1.Text = "Create birth event with suggested date and place"
                RadOption2.Text = "Don't create a birth event"

                HideRevealRadOptions(2)

                ' A saved choice is restored only if the entry type saved on an earlier visit
                ' equals the type just worked out. On the first visit, or when the recorded birth
                ' now classifies differently, the default option below is used.
                If CurrentBirthEntry = chosenind.BirthEntryType Then
                    SelectRadOptions(chosenind.ChosenBirthEntryOption)
                Else
                    SelectRadOptions(1)
                End If
                ' With no birth event there is nothing to cite, so -1 hides and unchecks the
                ' checkbox. SaveCurrentBirthEntry then records no citation, because it requires
                ' the checkbox to be enabled.
                DisplayChkCreateCitation(-1)

            Case = EnumBirthEntry.NoBirthPlaceorDate                                        'need to rethink, as need options for birth place and date
                RadOption1.Text = "Update birth date and place with suggested date and place"
                RadOption2.Text = "Don't change the birth event"

                HideRevealRadOptions(2)
                chkCreateCitation.Visible = True

                If CurrentBirthEntry = chosenind.BirthEntryType Then
                    SelectRadOptions(chosenind.ChosenBirthEntryOption)
                Else
                    SelectRadOptions(1)
                End If
                ' Here the keep option is button 2, "Don't change the birth event". So the
                ' checkbox is placed beside RadOption2 and shown only when that option is chosen.
                DisplayChkCreateCitation(2)

            Case = EnumBirthEntry.NoBirthDate
                RadOption1.Text = "Replace just birth place with suggested place"
                RadOption2.Text = "Replace just birth date with suggested date"
                RadOption3.Text = "Replace birth date and place with suggested date and place"
                RadOption4.Text = "Don't change the birth event"
                RadOption5.Text = "Create an additional birth event with date and place suggested by census"

                ' The option to create an additional birth event (5) is offered only when the
                ' BirthEventsMultiple setting is on. Otherwise buttons 1 to 4 are shown.
                If Opt.GetBooleanValue("BirthEventsMultiple", "00") Then
                    HideRevealRadOptions(5)
                Else
                    HideRevealRadOptions(4)
                End If


                If CurrentBirthEntry = chosenind.BirthEntryType Then
                    SelectRadOptions(chosenind.ChosenBirthEntryOption)
                Else
                    SelectRadOptions(2)
                End If
                ' This runs after the radio selection so that ChosenBirthEntryOption is already
                ' set. It then overrides the checkbox visibility set by the CheckedChanged
                ' handler.
                DisplayChkCreateCitation(4)

            Case = EnumBirthEntry.NoBirthPlace
                RadOption1.Text = "Replace just birth place with suggested place"
                RadOption2.Text = "Replace just birth date with suggested date"
                RadOption3.Text = "Replace birth date and place with suggested date and place"
                RadOption4.Text = "Don't change the birth event"
                RadOption5.Text = "Create an additional birth event with date and place suggested by census"

                If Opt.GetBooleanValue("BirthEventsMultiple", "00") Then
                    HideRevealRadOptions(5)
                Else
                    HideRevealRadOptions(4)
                End If

                If CurrentBirthEntry = chosenind.BirthEntryType Then
                    SelectRadOptions(chosenind.ChosenBirthEntryOption)
                Else
                    ' If the census place is a fixed value shown in the label, the default is to
                    ' replace the place. If the place has to be typed and may be left blank, the
                    ' default is to keep the event unchanged (4).
                    If Not txtCensusBirthPlace.Visible Then
                        SelectRadOptions(1)
                    Else
                        SelectRadOptions(4)
                    End If
                End If


                DisplayChkCreateCitation(4)

            Case = EnumBirthEntry.BirthDateandPlace
                RadOption1.Text = "Replace just birth place with suggested place"
                RadOption2.Text = "Replace just birth date with suggested date"
                RadOption3.Text = "Replace birth date and place with suggested date and place"
                RadOption4.Text = "Don't change the birth event"
                RadOption5.Text = "Create an additional birth event with date and place suggested by census"

                If Opt.GetBooleanValue("BirthEventsMultiple", "00") Then
                    HideRevealRadOptions(5)
                Else
                    HideRevealRadOptions(4)
                End If

                If CurrentBirthEntry = chosenind.BirthEntryType Then
                    SelectRadOptions(chosenind.ChosenBirthEntryOption)
                Else
                    SelectRadOptions(4)
                End If
                DisplayChkCreateCitation(4)

        End Select
    End Sub

    ''' <summary>
    ''' save the details entered by the user for each birthentry so far, acting on those details that have been acted on.
    ''' </summary>
    Private Sub SaveCurrentBirthEntry()

        'ensure everything is recorded directly against chosenind, so need nothing other than a pointer to that array element 
        With chosenind
            .BirthEntryType = CurrentBirthEntry                                             'save the entry type as just assigned

            'resolve birthplace and birthdate first as choices on create etc rely on these
            If txtCensusBirthPlace.Visible Then                                             'birthplace relevant so save what is shown
                ' The trimmed text is written back to the box, so a later visit shows the same
                ' value that was saved.
                txtCensusBirthPlace.Text = txtCensusBirthPlace.Text.Trim 'revove any whitespace at start or end of the place name
                .NewBirthPlace = txtCensusBirthPlace.Text
            Else
                .NewBirthPlace = CurrentCensusBirthPlace                                    'else just save what is shown (from censuscode)
            End If
            .NewBirthDate = CurrentCensusBirthDate                                          'birthdate can only be from census so just save what is shown

            ' Later processing acts on whichever flags are set. Clearing them here means that
            ' choosing a different option on a revisit cannot leave an earlier flag behind.
            .NewBirthDateCreate = False                                                     'code checks which of these are set so ensure clean start 
            .NewBirthPlaceCreate = False
            .NewAdditionalBirthEventCreate = False
            .NewCitationOnlyBirthEvent = False

            Select Case .BirthEntryType                                                     'save the chosen option based on the option chosen

                ' For these two types, only option 1 sets anything, and then both date and place
                ' are created. Option 2 leaves every flag False.
                Case = EnumBirthEntry.NoBirthEvent, EnumBirthEntry.NoBirthPlaceorDate       'if there is no birth event then birth date and place can only be set to create new birth date/place regardless of options chocen
                    Select Case .ChosenBirthEntryOption
                        Case 1                                                                  'yes (create events)
                            .NewBirthDateCreate = True
                            .NewBirthPlaceCreate = True
                    End Select

                Case = EnumBirthEntry.NoBirthDate
                    Select Case .ChosenBirthEntryOption
                        Case 1                                                                  'replace casess for birthplace
                            .NewBirthPlaceCreate = True
                        Case 2
                            .NewBirthDateCreate = True
                        Case 3
                            .NewBirthDateCreate = True
                            .NewBirthPlaceCreate = True
                        ' Option 4 keeps the existing event, so every flag stays False for it.
                        Case 5                                                                  'Else leave them all on as false - one existing and no changes to the existing
                            .NewAdditionalBirthEventCreate = True
                    End Select

                Case = EnumBirthEntry.NoBirthPlace

                    Select Case .ChosenBirthEntryOption
                        Case 1                                                                  'replace casess for birthplace
                            .NewBirthPlaceCreate = True
                        Case 2
                            .NewBirthDateCreate = True
                        Case 3
                            .NewBirthDateCreate = True
                            .NewBirthPlaceCreate = True
                        Case 5                                                                  'Else leave them all on as false - one existing and no changes to the existing
                            .NewAdditionalBirthEventCreate = True
                    End Select

                Case = EnumBirthEntry.BirthDateandPlace

                    Select Case .ChosenBirthEntryOption
                        Case 1                                                                  'replace casess for birthplace
                            .NewBirthPlaceCreate = True
                        Case 2
                            .NewBirthDateCreate = True
                        Case 3
                            .NewBirthDateCreate = True
                            .NewBirthPlaceCreate = True
                        Case 5                                                                  'Else leave them all on as false - one existing and no changes to the existing
                            .NewAdditionalBirthEventCreate = True
                    End Select
            End Select

            ' A blank place never creates a place, even if a replace option was chosen. The date
            ' flag is not affected by this line.
            If .NewBirthPlaceCreate And .NewBirthPlace = "" Then .NewBirthPlaceCreate = False                'if there is no place name found then don't create blank records

            ' The code here enables the checkbox only alongside the keep option. So a citation is
            ' recorded only when the existing event is kept.
            If chkCreateCitation.Enabled And chkCreateCitation.Checked Then .NewCitationOnlyBirthEvent = True

        End With
    End Sub

    ''' <summary>
    ''' make the appropriate choice box ticked based on the parameter option via the radio button naming convention 
    ''' </summary>
    ''' <param name="chosenopt">the option to be selected</param>
    Private Sub SelectRadOptions(chosenopt As Integer)

        ' Find searches Panel1 and its children by name. The number passed in must match one of
        ' the five radio buttons.
        Dim chosencontrol() = Panel1.Controls.Find("RadOption" & chosenopt.ToString.Trim, True)
        If chosencontrol IsNot Nothing Then
            DirectCast(chosencontrol(0), RadioButton).Checked = True
            ' Setting Checked raises CheckedChanged only when the button was not already checked.
            ' This assignment records the option in the case where no event fires.
            chosenind.ChosenBirthEntryOption = chosenopt
        End If

    End Sub

    ''' <summary>
    ''' hides given set of RadOptions, used to hide those inappropriate when no date is available 
    ''' </summary>
    ''' <param name="TopOption">TopOption - the highest number option that should be shown: ie. 2 hides options 3 thru 5</param>
    Private Sub HideRevealRadOptions(TopOption As Integer)
        RadOption3.Visible = False
        RadOption4.Visible = False
        RadOption5.Visible = False
        If TopOption > 2 Then RadOption3.Visible = True
        If TopOption > 3 Then RadOption4.Visible = True
        If TopOption > 4 Then RadOption5.Visible = True
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm

        PanMain.BackColor = ColourSchemeCurrent.ColourPanel

        panIndividual.BackColor = ColourSchemeCurrent.ColourSubPanel
        PanCensusBirthDetails.BackColor = ColourSchemeCurrent.ColourSubPanel
    End Sub

    Private Sub EnableDisableButtons()
        If CurrentIndPos = 0 Then
            cmdPrev.Enabled = False
        Else
            cmdPrev.Enabled = True
        End If

        ' Finish is enabled only on the last individual, so the user has to step through every
        ' check to finish. With a single check, Previous and Next are both disabled.
        If CurrentIndPos = BirthChecks.Count - 1 Then
            cmdNext.Enabled = False
            cmdFinish.Enabled = True
        Else
            cmdNext.Enabled = True
            cmdFinish.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' close and ignore changes
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' This closes without saving the current page and without setting BirthAsked.
        Close()
    End Sub

    Private Sub cmdPrev_Click(sender As Object, e As EventArgs) Handles cmdPrev.Click           'same logic as cmdNext
        ' The save must come before DisplayBirthCheck, which reassigns chosenind and rewrites the
        ' controls that the save reads.
        SaveCurrentBirthEntry()

        CurrentIndPos -= 1
        DisplayBirthCheck()

    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        SaveCurrentBirthEntry()

        CurrentIndPos += 1
        DisplayBirthCheck()

    End Sub
    ''' <summary>
    ''' return to the main screeen, alldetails will be saved at this point
    ''' </summary>
    Private Sub cmdFinish_Click(sender As Object, e As EventArgs) Handles cmdFinish.Click
        SaveCurrentBirthEntry()

        ' BirthAsked is set on every census individual, including unmatched ones and those that
        ' needed no check.
        For Each ind As modSourceCensusRoutines.CensusIndividual In CensusIndividuals
            ind.BirthAsked = True
        Next

        Close()

    End Sub

    Private Sub RadOption_CheckedChanged(sender As Object, e As EventArgs) Handles RadOption3.CheckedChanged, RadOption2.CheckedChanged, RadOption1.CheckedChanged, RadOption5.CheckedChanged, RadOption4.CheckedChanged
        Dim chosenrad As RadioButton = DirectCast(sender, RadioButton)
        If chosenrad.Checked Then
            ' The option number is the last character of the radio button's name, so "RadOption4"
            ' gives 4. This only holds while the buttons are named RadOption1 to RadOption5 with a
            ' single trailing digit.
            chosenind.ChosenBirthEntryOption = CInt(Val(Microsoft.VisualBasic.Right(chosenrad.Name, 1)))
            ' The citation checkbox depends on the exact text that DisplayOptionButtons gives the
            ' keep option. Any change to that wording must be made in both places. For a person
            ' with no birth event, no button has this text, so the checkbox stays hidden.
            If chosenrad.Text = "Don't change the birth event" Then
                chkCreateCitation.Enabled = True
                chkCreateCitation.Visible = True
            Else
                chkCreateCitation.Enabled = False
                chkCreateCitation.Visible = False
            End If
        End If
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        ShowHelp("40", HelpNavigator.Topic, True)

    End Sub

    Private Sub chkCreateCitation_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateCitation.CheckedChanged

    End Sub

    Private Sub frmCensusBirths_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MoveFormToCentre(Me, frmMain)
        MoveMouseOverDefaultButtonIfRequired(Me)
    End Sub
End Class
