' Lays out the child controls of four tab pages by hand whenever a page is resized or its font
' changes: TabMainTab, TabParents, TabResidence and TabReference. Each handler follows the same
' frame: suspend layout and redraw, place controls from the page width using small pixel margins,
' then resume layout, re-enable redraw, invalidate and update. Which controls are placed, and
' where, depends on the form's CurrentEntryType code and on the HideFather, HideMother, HideSpouse
' and BirthPlaceParentSupport flags. After a composite control is sized, its own resize routine is
' called directly so that its inner layout follows. When the main page is selected, a change in
' its width is copied to the other three pages, which raises their handlers in turn.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Win32 import used by the TabParents and TabResidence handlers to hide one scroll bar of a
    ''' tab page; the Boolean result is ignored.
    ''' </summary>
    Private Declare Function ShowScrollBar Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal wBar As Integer, ByVal bShow As Boolean) As Boolean

#Region "Tab Control Resize Events"

    ''' <summary>
    ''' Places the event, place, name and per-entry-type controls on the main page, working top to
    ''' bottom so that each row's Top can be read from the row above it.
    ''' </summary>
    Public Sub TabMainTab_Resize(sender As Object, e As EventArgs) Handles TabMainTab.Resize, TabMainTab.FontChanged
        ' Setting Width on the other pages raises their Resize events, so their handlers below run
        ' with the main page's width. This only happens while the main page is the selected tab.
        If TabMainDetails.SelectedTab Is TabMainTab And Not TabMainTab.Width = TabResidence.Width Then
            TabResidence.Width = TabMainTab.Width
            TabParents.Width = TabMainTab.Width
            TabReference.Width = TabMainTab.Width
        End If
        ' Layout suspension and redraw are switched off here and restored in the same order at the
        ' end of the method, so every exit path must reach those final calls.
        TabMainTab.SuspendLayout()
        SetRedrawRecursive(TabMainTab, False)

        ' The factor never drops below 1, so scaled widths only grow. For example, Font.Size 12
        ' with a scale fraction of 1 gives 1.2, so the 220-pixel widths become 264.
        Dim factorScale As Single = 1
        If Not ASFont Is Nothing Then
            factorScale = Font.Size * ScaleFractionCalculate(Me) / 10
            If factorScale < 1.0 Then factorScale = 1.0
        End If

        ' Assigning a Single result to Integer rounds it to the nearest whole pixel.
        Dim buttonWidth As Integer = 220 * factorScale
        Dim conBasicDateWidth As Integer = 220 * factorScale
        Dim yearHolder As Integer = 100 * factorScale

        'Moving EventDate placed at the top left into the conPlaceAddress control
        'which allows for Source Date
        'Main
        If TabMainTab.Contains(ConEventDate) Then
            ConEventDate.Top = 3
            ConEventDate.Width = buttonWidth
            SetControlLocationRightAligned(ConEventDate, 3)
        End If

        If TabMainTab.Contains(ConPlaceAddress) Then
            ConPlaceAddress.Top = 3
            ConPlaceAddress.Left = 3
            ' The place/address box runs from the left margin up to the event date box, which was
            ' right-aligned just before; that is why the event date must be placed first.
            SetControlSizeToRightBeforeOtherControl(ConPlaceAddress, ConEventDate, 3)
            ' The resize routine is called directly, with Nothing for sender and args, because a
            ' Resize event only fires when the size actually changes. The inner layout therefore
            ' runs even when the width is unchanged.
            ConPlaceAddress.ASPlaceAddressControl_Resize(Nothing, Nothing)
        End If

        ' ConIndividualAgeBirthDay shares over right under ConEventDate

        If TabMainTab.Contains(ConIndividualNameID) Then
            ConIndividualNameID.Left = 3
            ConIndividualNameID.Top = ConPlaceAddress.Top + ConPlaceAddress.Height + 3
            ' Leaves a right-hand column of conBasicDateWidth plus margins. With width 800 and
            ' factor 1, the name spans 3 to 574, and the age/birthday box below starts at 800-223
            ' = 577.
            ConIndividualNameID.Width = TabMainTab.Width - (6 + conBasicDateWidth + 3)
        End If
        ' The age/birthday box sits beside the name only for these four codes. For "03" it is
        ' placed by TabResidence_Resize instead.
        If CurrentEntryType = "02" Or CurrentEntryType = "06" Or CurrentEntryType = "05" Or CurrentEntryType = "04" Then
            If TabMainTab.Contains(ConIndividualAgeBirthDay) Then
                ConIndividualAgeBirthDay.Top = ConIndividualNameID.Top
                ConIndividualAgeBirthDay.Left = TabMainTab.Width - (conBasicDateWidth + 3)
                ConIndividualAgeBirthDay.Width = conBasicDateWidth
                ConIndividualAgeBirthDay.ASAgeBirthDay_Resize(Nothing, Nothing)
            End If
        End If

        ' For "05" and "04", the page splits into two halves below the name. The cause-of-death
        ' box goes on the right, and the registration/death date goes under it.
        If CurrentEntryType = "05" Or CurrentEntryType = "04" Then
            'Main
            ConCauseofDeath.Top = ConIndividualNameID.Top + ConIndividualNameID.Height + 3
            ' With width 800, (800-9)/2 = 395.5, and CInt rounds half to even, giving 396.
            ConCauseofDeath.Width = CInt((TabMainTab.Width - 9) / 2)
            SetControlLocationRightAligned(ConCauseofDeath, 3)

            ConRegistrationOrDeathDate.Top = ConCauseofDeath.Top + ConCauseofDeath.Height + 3
            ' For "05", the death place takes the left half. The bottom row holds the
            ' burial/cremation box, then occupation, then the registration/death date, which is
            ' aligned under the event date box.
            If CurrentEntryType = "05" Then
                ConIndividualDeathPlace.Top = ConIndividualNameID.Top + ConIndividualNameID.Height + 3
                ConIndividualDeathPlace.Left = ConIndividualNameID.Left
                ConIndividualDeathPlace.Width = ConCauseofDeath.Width
                ConRegistrationOrDeathDate.Width = ConEventDate.Width
                ConRegistrationOrDeathDate.Left = ConEventDate.Left
                ConRegistrationOrDeathDate.Top = ConCauseofDeath.Top + ConCauseofDeath.Height + 3
                ConBurialCremation.Top = ConRegistrationOrDeathDate.Top
                ConBurialCremation.Width = yearHolder
                ConBurialCremation.Left = 3

                If TabMainTab.Contains(ConIndividualOccupation) Then
                    ConIndividualOccupation.Top = ConRegistrationOrDeathDate.Top
                    ConIndividualOccupation.Left = 3 + ConBurialCremation.Width + 3
                    ' Occupation width is the smaller of conBasicDateWidth and the gap before the
                    ' date box. If occupation starts at 106 and the date box at 300, the width is
                    ' 300-109 = 191; if the date box starts at 400, the width is capped at 220.
                    ConIndividualOccupation.Width = If(ConRegistrationOrDeathDate.Left - (ConIndividualOccupation.Left + 3) < conBasicDateWidth, ConRegistrationOrDeathDate.Left - (ConIndividualOccupation.Left + 3), conBasicDateWidth)
                    ConIndividualOccupation.ASOccupationControl_Resize(Nothing, Nothing)
                End If
                ConIndividualDeathPlace.ASIndividualBirthPlace_Resize(Nothing, Nothing)
            ElseIf CurrentEntryType = "04" Then
                ' For "04", residence replaces death place in the left half, and the date box
                ' aligns under the age/birthday box positioned in the earlier block.
                If TabMainTab.Contains(ConIndividualResidence) Then
                    ConIndividualResidence.Top = ConIndividualNameID.Top + ConIndividualNameID.Height + 3
                    ConIndividualResidence.Left = ConIndividualNameID.Left
                    ConIndividualResidence.Width = ConCauseofDeath.Width
                    ConIndividualResidence.ASIndividualBirthPlace_Resize(Nothing, Nothing)
                End If
                ConRegistrationOrDeathDate.Top = ConCauseofDeath.Top + ConCauseofDeath.Height + 3
                ConRegistrationOrDeathDate.Width = ConIndividualAgeBirthDay.Width
                ConRegistrationOrDeathDate.Left = ConIndividualAgeBirthDay.Left

                If TabMainTab.Contains(ConIndividualOccupation) Then
                    ConIndividualOccupation.Top = ConRegistrationOrDeathDate.Top
                    ConIndividualOccupation.Left = ConIndividualResidence.Left
                    ConIndividualOccupation.Width = If(ConRegistrationOrDeathDate.Left - (ConIndividualOccupation.Left + 3) < conBasicDateWidth, ConRegistrationOrDeathDate.Left - (ConIndividualOccupation.Left + 3), conBasicDateWidth)
                    ConIndividualOccupation.ASOccupationControl_Resize(Nothing, Nothing)
                End If
            End If
        ElseIf CurrentEntryType = "02" Or CurrentEntryType = "06" Then
            If TabMainTab.Contains(ConFatherNameID) Then
                ConFatherNameID.Left = ConIndividualNameID.Left
                ConFatherNameID.Top = ConIndividualNameID.Top + ConIndividualNameID.Height + 3
                ConFatherNameID.Width = ConIndividualNameID.Width
            End If
            If TabMainTab.Contains(ConMotherNameID) Then
                ConMotherNameID.Left = ConIndividualNameID.Left
                ConMotherNameID.Top = ConFatherNameID.Top + ConFatherNameID.Height + 3
                ConMotherNameID.Width = ConIndividualNameID.Width
            End If
            If TabMainTab.Contains(ConFatherOccupation) Then
                ConFatherOccupation.Top = ConFatherNameID.Top
                ConFatherOccupation.Width = conBasicDateWidth
                SetControlLocationRightAligned(ConFatherOccupation, 3)
                ConFatherOccupation.ASOccupationControl_Resize(Nothing, Nothing)
            End If
            If TabMainTab.Contains(ConMotherOccupation) Then
                ConMotherOccupation.Top = ConMotherNameID.Top
                ConMotherOccupation.Width = conBasicDateWidth
                SetControlLocationRightAligned(ConMotherOccupation, 3)
                ConMotherOccupation.ASOccupationControl_Resize(Nothing, Nothing)
            End If
        ElseIf CurrentEntryType = "03" Then
            If TabMainTab.Contains(ConIndividualOccupation) Then
                ConIndividualOccupation.Top = ConIndividualNameID.Top
                ConIndividualOccupation.Width = conBasicDateWidth
                SetControlLocationRightAligned(ConIndividualOccupation, 3)
                ConIndividualOccupation.ASOccupationControl_Resize(Nothing, Nothing)
            End If

            If TabMainTab.Contains(ConSpouseNameID) Then
                ConSpouseNameID.Left = ConIndividualNameID.Left
                ConSpouseNameID.Top = ConIndividualNameID.Top + ConIndividualNameID.Height + 3
                ConSpouseNameID.Width = ConIndividualNameID.Width
            End If
            If TabMainTab.Contains(ConSpouseOccupation) Then
                ConSpouseOccupation.Top = ConSpouseNameID.Top
                ' The spouse's occupation copies the Left and Width of the individual's
                ' occupation, so that box must be positioned first.
                ConSpouseOccupation.Left = ConIndividualOccupation.Left
                ConSpouseOccupation.Width = ConIndividualOccupation.Width
                ConSpouseOccupation.ASOccupationControl_Resize(Nothing, Nothing)
            End If

            ' The marriage type is right-aligned under the spouse row. The registration date fills
            ' the left side up to it, capped at conBasicDateWidth in the same way as the
            ' occupation width above.
            ConMarriageType.Top = ConSpouseOccupation.Top + ConSpouseOccupation.Height + 3
            ConMarriageType.Width = conBasicDateWidth
            SetControlLocationRightAligned(ConMarriageType, 3)
            ConRegistrationOrDeathDate.Left = ConIndividualNameID.Left
            ConRegistrationOrDeathDate.Top = ConSpouseOccupation.Top + ConSpouseOccupation.Height + 3
            ConRegistrationOrDeathDate.Width = If(ConMarriageType.Left - (ConRegistrationOrDeathDate.Left + 3) <= conBasicDateWidth, ConMarriageType.Left - (ConRegistrationOrDeathDate.Left + 3), conBasicDateWidth)
        End If

        ' ResumeLayout(True) performs any pending layout. Invalidate(True) repaints child controls
        ' too, and Update paints immediately rather than waiting for the message queue.
        TabMainTab.ResumeLayout(True)
        SetRedrawRecursive(TabMainTab, True)
        TabMainTab.Invalidate(True)
        TabMainTab.Update()
    End Sub

    ''' <summary>
    ''' Stacks the parent, spouse and (for "03") spouse's-parent groups down the parents page. A
    ''' running top value advances after each group so the groups never overlap.
    ''' </summary>
    Public Sub TabParents_Resize(sender As Object, e As EventArgs) Handles TabParents.Resize, TabParents.FontChanged
        Dim usableWidth As Integer = TabParents.Width
        TabParents.SuspendLayout()
        SetRedrawRecursive(TabParents, False)

        ' When a vertical scroll bar is showing, its width plus 2 is subtracted. For example,
        ' width 600 with a 17-pixel bar gives 581. A page too narrow to leave 5 pixels keeps its
        ' full width.
        If TabParents.VerticalScroll.Visible = True Then
            usableWidth = TabParents.Width - (SystemInformation.VerticalScrollBarWidth + 2)
            If usableWidth < 5 Then usableWidth = TabParents.Width
        End If
        ' A bar value of 0 is SB_HORZ, so this hides the horizontal scroll bar that auto-scroll
        ' could otherwise show. Only on a created handle: reading Handle from the designer's first
        ' resize makes the page's window before the tab control's, and Mono never moves it back in.
        If TabParents.IsHandleCreated Then ShowScrollBar(TabParents.Handle, 0, False)

        ' AutoScrollPosition.Y is zero or negative once the page is scrolled. Starting from it
        ' keeps the controls placed relative to the scrolled content; scrolled down by 120, top
        ' becomes -117.
        Dim top As Integer = TabParents.AutoScrollPosition.Y + 3
        ' For "06", the page holds only the birth-registration person, the registration date
        ' beside it and the informant underneath at full width.
        If CurrentEntryType = "06" Then
            conBirthRegistrationPerson.Left = 3
            conBirthRegistrationPerson.Top = top
            conBirthRegistrationPerson.ASBirthRegistrationPerson_Resize(Nothing, Nothing)
            ' The registration person's width is not set here, so its own resize routine must run
            ' first for this offset to use the updated width.
            ConRegistrationOrDeathDate.Left = conBirthRegistrationPerson.Left + conBirthRegistrationPerson.Width + 5
            ConRegistrationOrDeathDate.Top = top
            ConRegistrationOrDeathDate.Width = ConEventDate.Width

            Dim holder1 As Point = ConRegistrationOrDeathDate.Location

            ConInformant.Top = conBirthRegistrationPerson.Top + conBirthRegistrationPerson.Height + 3
            ConInformant.Left = 3
            Dim holder2 As Point = ConInformant.Location

            ConInformant.Width = usableWidth - 8
            ConInformant.ASInformant_Resize(Nothing, Nothing)
        Else
            ' Visibility is set before the loop so that hidden people's controls disappear. Birth
            ' place and age controls also require BirthPlaceParentSupport.
            If CurrentEntryType = "05" Or CurrentEntryType = "04" Then
                ConFatherNameID.Visible = Not HideFather
                ConFatherOccupation.Visible = Not HideFather
                ConFatherResidence.Visible = Not HideFather
                ConMotherNameID.Visible = Not HideMother
                ConMotherOccupation.Visible = Not HideMother
                ConMotherResidence.Visible = Not HideMother
                ConSpouseNameID.Visible = Not HideSpouse
                ConSpouseOccupation.Visible = Not HideSpouse
                ConSpouseResidence.Visible = Not HideSpouse
                If BirthPlaceParentSupport Then
                    conFatherBirthPlace.Visible = Not HideFather
                    ConMotherBirthPlace.Visible = Not HideMother
                    ConSpouseBirthPlace.Visible = Not HideSpouse
                    conFatherAgeBirthDay.Visible = Not HideFather
                    ConMotherAgeBirthDay.Visible = Not HideMother
                    ConSpouseAgeBirthDay.Visible = Not HideSpouse
                Else
                    conFatherBirthPlace.Visible = False
                    ConMotherBirthPlace.Visible = False
                    ConSpouseBirthPlace.Visible = False
                    conFatherAgeBirthDay.Visible = False
                    ConMotherAgeBirthDay.Visible = False
                    ConSpouseAgeBirthDay.Visible = False
                End If
            End If
            ' These five variables always point at one person's group of controls. The loop lays
            ' out that group and then moves all five to the next group.
            Dim influenceControl As ASIndividualNameID = ConFatherNameID
            Dim occupationControl As ASOccupationControl = ConFatherOccupation
            Dim residence As ASIndividualBirthPlace = ConFatherResidence
            Dim birthPlace As ASIndividualBirthPlace = conFatherBirthPlace
            Dim AgeBirthDay As ASAgeBirthDay = conFatherAgeBirthDay
            Dim fullProcessed As Boolean = False
            ' The name column takes 66% of the usable width, or half for "05" and "04", where a
            ' second column of equal width sits beside it.
            Dim calculateFraction As Single = 0.66
            If CurrentEntryType = "05" Or CurrentEntryType = "04" Then calculateFraction = 0.5
            Do
                ' A hidden person is skipped entirely and top does not advance, so the next group
                ' moves up into the freed space.
                If (influenceControl Is ConFatherNameID And HideFather) Or (influenceControl Is ConMotherNameID And HideMother) Or (influenceControl Is ConSpouseNameID And HideSpouse) Then

                Else
                    If TabParents.Contains(influenceControl) Then
                        influenceControl.Left = 3
                        influenceControl.Top = top
                        ' With usableWidth 581 and fraction 0.5, (573)*0.5 = 286.5, which rounds
                        ' to 286 on assignment.
                        influenceControl.Width = (usableWidth - 8) * calculateFraction
                        influenceControl.ASIndividualNameID_Resize(Nothing, Nothing)
                    End If
                    If CurrentEntryType = "05" Or CurrentEntryType = "04" Then
                        If TabParents.Contains(residence) And TabParents.Contains(occupationControl) And TabParents.Contains(birthPlace) Then
                            ' With birth-place support there are two equal columns: name over
                            ' residence on the left, occupation over birth place on the right.
                            ' Age/birthday then goes below whichever column ends lower.
                            If BirthPlaceParentSupport Then
                                residence.Left = influenceControl.Left
                                residence.Top = influenceControl.Top + influenceControl.Height + 3
                                residence.Width = influenceControl.Width
                                residence.ASIndividualBirthPlace_Resize(Nothing, Nothing)

                                occupationControl.Left = 3 + influenceControl.Width + 3
                                occupationControl.Width = influenceControl.Width
                                occupationControl.Top = influenceControl.Top
                                occupationControl.ASOccupationControl_Resize(Nothing, Nothing)

                                birthPlace.Left = occupationControl.Left
                                birthPlace.Top = 3 + (occupationControl.Top + occupationControl.Height)
                                birthPlace.Width = occupationControl.Width
                                birthPlace.ASIndividualBirthPlace_Resize(Nothing, Nothing)

                                top = MaxValue(birthPlace.Top + birthPlace.Height, residence.Top + residence.Height) + 3
                                AgeBirthDay.Top = top
                                AgeBirthDay.Left = residence.Left
                                ' The age/birthday box takes 66% of the column width.
                                AgeBirthDay.Width = influenceControl.Width * 0.66

                                AgeBirthDay.ASAgeBirthDay_Resize(Nothing, Nothing)
                                top = AgeBirthDay.Top + AgeBirthDay.Height + 3
                            Else
                                residence.Left = 3 + influenceControl.Width + 3
                                residence.Top = influenceControl.Top
                                residence.Width = influenceControl.Width
                                residence.ASIndividualBirthPlace_Resize(Nothing, Nothing)

                                occupationControl.Left = 3
                                occupationControl.Width = influenceControl.Width
                                occupationControl.Top = 3 + influenceControl.Top + influenceControl.Height
                                occupationControl.ASOccupationControl_Resize(Nothing, Nothing)
                                top = occupationControl.Top + occupationControl.Height + 3
                            End If
                        End If
                    ElseIf CurrentEntryType = "03" Then
                        ' For "03", occupation fills the space to the right of the name column and
                        ' top moves below the name row.
                        If TabParents.Contains(occupationControl) Then
                            occupationControl.Top = influenceControl.Top
                            ' With usableWidth 581, the name spans 3 to 381 (width 378).
                            ' Occupation starts at 5 + 378.18, which rounds to 383, and is 581-386
                            ' = 195 wide.
                            occupationControl.Left = 5 + (usableWidth - 8) * calculateFraction
                            occupationControl.Width = usableWidth - (occupationControl.Left + 3)
                            occupationControl.ASOccupationControl_Resize(Nothing, Nothing)
                            top = influenceControl.Top + influenceControl.Height + 3
                        End If
                        ' Birth place sits under the name and age/birthday under the occupation on
                        ' the same row. Only the birth place height advances top.
                        AgeBirthDay.Visible = BirthPlaceParentSupport
                        birthPlace.Visible = BirthPlaceParentSupport
                        If BirthPlaceParentSupport Then
                            birthPlace.Top = top
                            birthPlace.Width = influenceControl.Width
                            birthPlace.Left = influenceControl.Left
                            birthPlace.ASIndividualBirthPlace_Resize(Nothing, Nothing)

                            AgeBirthDay.Top = top
                            AgeBirthDay.Left = occupationControl.Left
                            AgeBirthDay.Width = occupationControl.Width
                            AgeBirthDay.ASAgeBirthDay_Resize(Nothing, Nothing)
                            top = birthPlace.Top + birthPlace.Height + 3
                        End If

                    End If
                End If

                ' Visiting order for "03" is father, mother, spouse's father, spouse's mother; for
                ' other codes it is father, mother, spouse. After the last group the Else branch
                ' ends the loop.
                If influenceControl Is ConFatherNameID Then
                    influenceControl = ConMotherNameID
                    occupationControl = ConMotherOccupation
                    residence = ConMotherResidence
                    birthPlace = ConMotherBirthPlace
                    AgeBirthDay = ConMotherAgeBirthDay
                ElseIf influenceControl Is ConMotherNameID Then
                    ' Spouse's parents have no residence control, so residence keeps its earlier
                    ' value; the "03" branch above never reads it.
                    If CurrentEntryType = "03" Then
                        influenceControl = ConSpouseFatherNameID
                        occupationControl = ConSpouseFatherOccupation
                        birthPlace = conSpouseFatherBirthPlace
                        AgeBirthDay = ConSpouseFatherAgeBirthDay
                    Else
                        influenceControl = ConSpouseNameID
                        occupationControl = ConSpouseOccupation
                        residence = ConSpouseResidence
                        birthPlace = ConSpouseBirthPlace
                        AgeBirthDay = ConSpouseAgeBirthDay
                    End If
                ElseIf influenceControl Is ConSpouseFatherNameID Then
                    influenceControl = ConSpouseMotherNameID
                    occupationControl = ConSpouseMotherOccupation
                    birthPlace = conSpouseMotherBirthPlace
                    AgeBirthDay = ConSpouseMotherAgeBirthDay
                Else
                    fullProcessed = True
                End If
            Loop Until fullProcessed = True
        End If
        TabParents.ResumeLayout(True)
        SetRedrawRecursive(TabParents, True)
        TabParents.Invalidate(True)
        TabParents.Update()
    End Sub

    ''' <summary>
    ''' Arranges the residence page in two half-width columns whose contents depend on the entry
    ''' type code. Composite controls are resized after their bounds are set.
    ''' </summary>
    Public Sub TabResidence_Resize(sender As Object, e As EventArgs) Handles TabResidence.Resize, TabResidence.FontChanged
        TabResidence.SuspendLayout()
        SetRedrawRecursive(TabResidence, False)

        Dim usableWidth As Integer = TabResidence.Width
        If TabResidence.VerticalScroll.Visible = True Then
            usableWidth = TabResidence.Width - (SystemInformation.VerticalScrollBarWidth + 2)
            If usableWidth < 5 Then usableWidth = TabResidence.Width
        End If
        If TabResidence.IsHandleCreated Then ShowScrollBar(TabResidence.Handle, 0, False)

        Dim top As Integer = TabResidence.AutoScrollPosition.Y + 3
        ' The usable width is split in half. For 600, halfConWidth is 300, the left column spans 3
        ' to 298 (width 295) and the right column starts at 302 with the same width.
        Dim halfConWidth As Integer = CInt(usableWidth / 2)
        If CurrentEntryType = "02" Or CurrentEntryType = "06" Then
            ConIndividualResidence.Top = top
            ConIndividualResidence.Left = 3
            ConIndividualResidence.Width = halfConWidth - 5
            ConIndividualResidence.ASIndividualBirthPlace_Resize(Nothing, Nothing)
            ' For "02", the individual's birth place fills the right half. For "06", marriage
            ' place and date take the right half instead, which pushes the parents' rows below the
            ' marriage date.
            If CurrentEntryType = "02" Then
                ConIndividualBirthPlace.Top = top
                ConIndividualBirthPlace.Left = halfConWidth + 2
                ConIndividualBirthPlace.Width = ConIndividualResidence.Width
                ConIndividualBirthPlace.ASIndividualBirthPlace_Resize(Nothing, Nothing)

                ConFatherResidence.Top = ConIndividualResidence.Top + ConIndividualResidence.Height + 3
                ConMotherResidence.Left = ConIndividualBirthPlace.Left
            Else
                conMarriagePlace.Left = halfConWidth + 2
                conMarriagePlace.Top = top
                conMarriagePlace.Width = ConIndividualResidence.Width
                conMarriageDate.Left = conMarriagePlace.Left
                conMarriageDate.Top = ConIndividualResidence.Top + ConIndividualResidence.Height + 3
                conMarriageDate.Width = ConEventDate.Width

                ConFatherResidence.Top = conMarriageDate.Top + conMarriageDate.Height + 3
                ConMotherResidence.Left = conMarriagePlace.Left
            End If

            ' Father and mother residences share one row. Father is in the left column, and mother
            ' is in whichever right-hand column the branch above set.
            ConMotherResidence.Top = ConFatherResidence.Top
            ConFatherResidence.Left = ConIndividualResidence.Left
            ConFatherResidence.Width = ConIndividualResidence.Width
            ConMotherResidence.Width = ConFatherResidence.Width

            ' Parents' age/birthday and birth place rows are shown and positioned only with
            ' BirthPlaceParentSupport. Their resize routines below run either way.
            conFatherAgeBirthDay.Visible = BirthPlaceParentSupport
            ConMotherAgeBirthDay.Visible = BirthPlaceParentSupport
            conFatherBirthPlace.Visible = BirthPlaceParentSupport
            ConMotherBirthPlace.Visible = BirthPlaceParentSupport
            If BirthPlaceParentSupport Then
                conFatherAgeBirthDay.Left = ConFatherResidence.Left
                conFatherAgeBirthDay.Top = ConFatherResidence.Top + ConFatherResidence.Height + 3
                conFatherAgeBirthDay.Width = ConFatherResidence.Width

                ConMotherAgeBirthDay.Left = ConMotherResidence.Left
                ConMotherAgeBirthDay.Top = conFatherAgeBirthDay.Top
                ConMotherAgeBirthDay.Width = ConMotherResidence.Width

                conFatherBirthPlace.Left = conFatherAgeBirthDay.Left
                conFatherBirthPlace.Top = conFatherAgeBirthDay.Top + conFatherAgeBirthDay.Height + 3
                conFatherBirthPlace.Width = ConFatherResidence.Width

                ConMotherBirthPlace.Left = ConMotherAgeBirthDay.Left
                ConMotherBirthPlace.Top = conFatherBirthPlace.Top
                ConMotherBirthPlace.Width = conFatherBirthPlace.Width
            End If
            conFatherAgeBirthDay.ASAgeBirthDay_Resize(Nothing, Nothing)
            ConMotherAgeBirthDay.ASAgeBirthDay_Resize(Nothing, Nothing)
            conFatherBirthPlace.ASIndividualBirthPlace_Resize(Nothing, Nothing)
            ConMotherBirthPlace.ASIndividualBirthPlace_Resize(Nothing, Nothing)

        ElseIf CurrentEntryType = "03" Then
            ' For "03", the individual and spouse blocks each have a left column (marriage status,
            ' then residence) and a right column (age/birthday, then birth place).
            Dim fractionIndividualOut As Single = 0.5
            ConIndividualMarriageStatus.Top = top
            ConIndividualMarriageStatus.Left = 3
            ' With usableWidth 600, (588)*0.5 = 294. Age/birthday starts at 3+294+4 = 301 and is
            ' 600-306 = 294 wide, so both columns are equal.
            ConIndividualMarriageStatus.Width = (usableWidth - 12) * fractionIndividualOut
            ConIndividualMarriageStatus.ASMarriageStatus_Resize(Nothing, Nothing)
            ConIndividualAgeBirthDay.Top = ConIndividualMarriageStatus.Top
            ConIndividualAgeBirthDay.Left = ConIndividualMarriageStatus.Left + ConIndividualMarriageStatus.Width + 4
            ConIndividualAgeBirthDay.Width = usableWidth - (ConIndividualAgeBirthDay.Left + 5)
            ' Age/birthday is forced to the marriage status height so that the residence row
            ' below, which is placed from the marriage status height, clears both.
            ConIndividualAgeBirthDay.Height = ConIndividualMarriageStatus.Height
            ConIndividualResidence.Top = top + ConIndividualMarriageStatus.Height + 3
            ConIndividualResidence.Left = 3
            ConIndividualResidence.Width = ConIndividualMarriageStatus.Width
            ConIndividualResidence.ASIndividualBirthPlace_Resize(Nothing, Nothing)
            ConIndividualBirthPlace.Top = ConIndividualResidence.Top
            ConIndividualBirthPlace.Left = ConIndividualAgeBirthDay.Left
            ConIndividualBirthPlace.Width = ConIndividualAgeBirthDay.Width
            ConIndividualBirthPlace.ASIndividualBirthPlace_Resize(Nothing, Nothing)

            ' The extra 3 pixels widen the gap between the individual's block and the spouse's
            ' block.
            ConSpouseMarriageStatus.Top = ConIndividualResidence.Top + ConIndividualResidence.Height + 3 + 3
            ConSpouseMarriageStatus.Left = 3
            ConSpouseMarriageStatus.Width = ConIndividualMarriageStatus.Width
            ConSpouseMarriageStatus.ASMarriageStatus_Resize(Nothing, Nothing)
            ConSpouseAgeBirthDay.Top = ConSpouseMarriageStatus.Top
            ConSpouseAgeBirthDay.Left = ConIndividualAgeBirthDay.Left
            ConSpouseAgeBirthDay.Width = ConIndividualAgeBirthDay.Width
            ConSpouseAgeBirthDay.Height = ConSpouseMarriageStatus.Height
            ConSpouseResidence.Top = ConSpouseMarriageStatus.Top + ConSpouseMarriageStatus.Height + 3
            ConSpouseResidence.Left = 3
            ConSpouseResidence.Width = ConIndividualMarriageStatus.Width
            ConSpouseBirthPlace.Top = ConSpouseResidence.Top
            ConSpouseBirthPlace.Left = ConIndividualAgeBirthDay.Left
            ConSpouseBirthPlace.Width = ConIndividualAgeBirthDay.Width

            ConIndividualAgeBirthDay.ASAgeBirthDay_Resize(Nothing, Nothing)
            ConIndividualBirthPlace.ASIndividualBirthPlace_Resize(Nothing, Nothing)
            ConSpouseAgeBirthDay.ASAgeBirthDay_Resize(Nothing, Nothing)
            ConSpouseBirthPlace.ASIndividualBirthPlace_Resize(Nothing, Nothing)
        Else
            ' All other codes start with birth place at top left. For "04" and "05" it shares the
            ' row with marriage status on the right half; otherwise it spans the full width.
            ConIndividualBirthPlace.Top = top
            ConIndividualBirthPlace.Left = 3
            If CurrentEntryType = "04" Or CurrentEntryType = "05" Then
                ConIndividualMarriageStatus.Top = top
                ' For 600, marriage status starts at CInt(304) = 304 and is 291 wide, ending at
                ' 595. Birth place then gets 304-7 = 297, ending at 300.
                ConIndividualMarriageStatus.Left = CInt(usableWidth / 2 + 4)
                ConIndividualMarriageStatus.Width = CInt(usableWidth / 2 - 9)
                ConIndividualMarriageStatus.ASMarriageStatus_Resize(Nothing, Nothing)
                ConIndividualBirthPlace.Width = ConIndividualMarriageStatus.Left - 7
                If CurrentEntryType = "04" Then
                    ConInformant.Top = ConIndividualBirthPlace.Top + ConIndividualBirthPlace.Height + 3
                    ConInformant.Left = 3
                    ConInformant.Width = usableWidth - 8
                    ' For "04", the informant stretches down to 3 pixels above the page bottom. A
                    ' page shorter than the informant's Top plus 3 gives it zero or negative
                    ' height.
                    ConInformant.Height = TabResidence.Height - ConInformant.Top - 3
                ElseIf TabResidence.Contains(ConIndividualResidence) Then
                    ConIndividualResidence.Top = ConIndividualBirthPlace.Top + ConIndividualBirthPlace.Height + 3
                    ConIndividualResidence.Left = ConIndividualBirthPlace.Left
                    ConIndividualResidence.Width = usableWidth - 8
                    ConIndividualResidence.ASIndividualBirthPlace_Resize(Nothing, Nothing)
                End If
            Else
                ' usableWidth - 8 leaves the same right margin used for the informant and the
                ' residence controls.
                ConIndividualBirthPlace.Width = usableWidth - 8
            End If
            ConIndividualBirthPlace.ASIndividualBirthPlace_Resize(Nothing, Nothing)
        End If

        TabResidence.ResumeLayout(True)
        SetRedrawRecursive(TabResidence, True)
        TabResidence.Invalidate(True)
        TabResidence.Update()
    End Sub

    ''' <summary>
    ''' Places the reference ID and minister boxes side by side on the top row, with the
    ''' linked-individuals list filling the rest of the page under a 2-pixel margin.
    ''' </summary>
    Public Sub TabReference_Resize(sender As Object, e As EventArgs) Handles TabReference.Resize, TabReference.FontChanged
        TabReference.SuspendLayout()
        SetRedrawRecursive(TabReference, False)

        If TabReference.Contains(ConRefIDOther) Then
            ConRefIDOther.Top = 2
            ConRefIDOther.Left = 2
            ' The reference ID takes 60% of the page width. At width 500, it is 300 wide, and the
            ' minister box starts at 304 and is 500-306 = 194 wide.
            ConRefIDOther.Width = TabReference.Width * 0.6
        End If
        If TabReference.Contains(ConMinister) Then
            ConMinister.Top = 2
            ' The minister box is placed from the reference ID box's bounds and takes its height,
            ' so the reference ID box must be sized first.
            ConMinister.Left = ConRefIDOther.Left + ConRefIDOther.Width + 2
            ConMinister.Width = TabReference.Width - (ConMinister.Left + 2)
            ConMinister.Height = ConRefIDOther.Height
        End If
        If TabReference.Contains(ConLinkedIndividuals) Then
            ConLinkedIndividuals.Left = 2
            ConLinkedIndividuals.Top = ConRefIDOther.Top + ConRefIDOther.Height + 2
            ' Subtracting Left twice gives equal 2-pixel margins on both sides; the height then
            ' fills down to 2 pixels above the page bottom.
            ConLinkedIndividuals.Width = TabReference.Width - (ConLinkedIndividuals.Left * 2)
            ConLinkedIndividuals.Height = TabReference.Height - (ConLinkedIndividuals.Top + 2)
        End If

        TabReference.ResumeLayout(True)
        SetRedrawRecursive(TabReference, True)
        TabReference.Invalidate(True)
        TabReference.Update()
    End Sub

#End Region

End Class
