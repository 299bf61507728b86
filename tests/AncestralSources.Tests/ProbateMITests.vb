Imports System.Reflection

''' <summary>
''' The Will/Probate ("07") and Monumental Inscription ("08") editors: the main window with probate
''' switched on as Help > Beta testing does, people added with the list and the Select button, and
''' the entry saved with the toolbar's save button.
''' </summary>
Public Class ProbateMITests

    Private Const Family As String =
        "0 HEAD|1 SOUR FAMILY_HISTORIAN|2 VERS 7.0.15|1 GEDC|2 VERS 5.5.1|2 FORM LINEAGE-LINKED|1 CHAR UTF-8|" &
        "0 @I1@ INDI|1 NAME Thomas /Brown/|1 SEX M|1 BIRT|2 DATE 1790|" &
        "0 @I2@ INDI|1 NAME Ann /Brown/|1 SEX F|1 BIRT|2 DATE 1795|"

    ''' <summary>
    ''' The family opened by a new main window on the entry type, with probate enabled.
    ''' </summary>
    Private Shared Function OpenMainWindow(EntryType As String) As frmMain
        Dim Main As frmMain = TestHome.OpenMainWindow(Family, EntryType, Sub() Opt.SetBooleanValue("BetaWillProbateSourceSupport", True))
        Assert.True(ProbateAvailable)
        Return Main
    End Function

    Private Shared Function Editor(Main As frmMain) As ASProbateMI
        Return Member(Main, "conProbateMI")
    End Function

    ''' <summary>
    ''' Adds the person as the user does, with the list and the Select button, and returns the row.
    ''' </summary>
    Private Shared Function AddPerson(Main As frmMain, ID As Long) As ASProbateMIIndividual
        Dim People As ListBox = Member(Main, "lstAllIndividuals")
        People.SelectedIndex = ListboxFindValue(People, ID)
        Click(Main, "CmdSelectIndividual")
        Return Editor(Main).Individuals.Last.conInd
    End Function

    ''' <summary>
    ''' Saves with the toolbar button. Message boxes are answered OK, and each death or burial page
    ''' is passed through with its suggested choices by Next and Finish; Choices gets the wording of
    ''' each person's create or update choice, and Ages the suggested age of each person whose age
    ''' box is ticked, or "hidden" where the box or the age lies outside its panel. Returns the
    ''' messages.
    ''' </summary>
    Private Shared Function Save(Main As frmMain, Optional Choices As List(Of String) = Nothing, Optional Ages As List(Of String) = Nothing) As List(Of String)
        Dim Answered As New List(Of Form)
        Using Ticker As New Timer With {.Interval = 200}
            AddHandler Ticker.Tick, Sub()
                                        For Each Page As frmBMDBirths In Application.OpenForms.OfType(Of frmBMDBirths).ToList
                                            If Page.Visible AndAlso Not Answered.Contains(Page) Then
                                                Answered.Add(Page)
                                                For Person As Integer = 1 To 5
                                                    If Choices IsNot Nothing Then Choices.Add(CType(Member(Page, "radNewUpdate"), RadioButton).Text)
                                                    Dim Age As Control = Member(Page, "LabDisplayDeathAge"), AgeBox As CheckBox = Member(Page, "chkAge")
                                                    If Ages IsNot Nothing AndAlso AgeBox.Checked Then Ages.Add(If({Age, AgeBox}.All(Function(Row) Row.Parent.ClientRectangle.Contains(Row.Bounds)), Age.Text, "hidden"))
                                                    If Not CType(Member(Page, "cmdNext"), Button).Enabled Then Exit For
                                                    Click(Page, "cmdNext")
                                                Next
                                                Click(Page, "cmdFinish")
                                            End If
                                        Next
                                    End Sub
            Ticker.Start()
            Return AnswerMessageBoxes(Sub() Click(Main, "tsbSaveFile"))
        End Using
    End Function

    <Fact>
    Public Sub AWillAndProbateOfTwoPeopleIsSavedWithFactsSourceAndCitations()
        Dim Main As frmMain = OpenMainWindow("07")
        Try
            ' The chosen type decides what the entry holds.
            CType(Member(Main, "ConRefIDOther"), ASRefIDOther).Type = "Will and Probate"
            Assert.Equal(EnumWillProbate.WillAndProbate, Editor(Main).ProbateWillMode)

            Dim Testator As ASProbateMIIndividual = AddPerson(Main, 1)
            SetText(Testator, "conWillProbateDate.txtDate1", "12 Mar 1858")
            SetText(Testator, "conWillProbateDate.txtDate2", "4 May 1860")
            SetText(Testator, "conDeathDateCause.txtEventDate", "3 Jan 1860")
            SetText(Testator, "conWillPlace.ConPlaceAddress.TxtPlace", "Preston, Lancashire")
            SetText(Testator, "conProbatePlace.ConPlaceAddress.TxtPlace", "Lancaster, Lancashire")
            SetText(Testator, "conOccupation.cmbOccupation", "Farmer")
            Dim Widow As ASProbateMIIndividual = AddPerson(Main, 2)
            SetText(Widow, "conWillProbateRole.cmbRole1", "Executor")
            SetText(Widow, "conWillProbateRole.cmbRole2", "Beneficiary")
            Assert.True(Testator.KeyPerson)
            Assert.False(Widow.KeyPerson)

            Click(Main, "CmdAutoText")
            Assert.Contains("Thomas Brown", Main.GetSourceText)

            Save(Main)
            Dim Gedcom As String = Saved()
            Assert.Matches("0 @S1@ SOUR\n1 TITL .*Thomas Brown.*\n1 _TYPE Will and Probate\n1 TEXT .*Thomas Brown", Gedcom)
            Assert.Matches("1 WILL\n2 DATE 12 MAR 1858\n2 PLAC Preston, Lancashire\n2 SOUR @S1@\n2 _SHAR @I2@\n3 ROLE Executor\n3 SOUR @S1@\n", Gedcom)
            Assert.Matches("1 PROB\n2 DATE 4 MAY 1860\n2 PLAC Lancaster, Lancashire\n2 SOUR @S1@\n2 _SHAR @I2@\n3 ROLE Beneficiary\n3 SOUR @S1@\n", Gedcom)
            Assert.Matches("1 OCCU Farmer\n2 DATE 12 MAR 1858\n2 SOUR @S1@\n", Gedcom)
            ' The death page was passed with its suggestion, the date of death.
            Assert.Matches("1 DEAT\n2 DATE 3 JAN 1860\n(2 .*\n)*2 SOUR @S1@\n", Gedcom)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub AProbateChosenInTheSubTypeBoxIsSavedAsAProbateOnly()
        Dim Main As frmMain = OpenMainWindow("07")
        Try
            ' The box is shown inside the main window, where the user opens its list.
            Dim SubType As ComboBox = Member(Main, "ConRefIDOther.cmbType")
            Assert.True(Main.RectangleToScreen(Main.ClientRectangle).Contains(SubType.RectangleToScreen(SubType.ClientRectangle)))
            SubType.SelectedItem = "Probate"
            Assert.Equal(EnumWillProbate.ProbateOnly, Editor(Main).ProbateWillMode)

            SetText(AddPerson(Main, 1), "conWillProbateDate.txtDate2", "4 May 1860")
            Save(Main)
            Assert.Matches("0 @I1@ INDI\n(1 .*\n|2 .*\n)*1 PROB\n2 DATE 4 MAY 1860\n2 SOUR @S1@\n", Saved())
            Assert.Matches("1 TITL Probate Thomas Brown 1860\n1 _TYPE Probate\n", Saved())
            Assert.DoesNotContain("1 WILL", Saved())
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub AnInscriptionOfTwoPeopleIsSavedWithTheirDeathsAndBurials()
        Dim Main As frmMain = OpenMainWindow("08")
        Try
            SetText(Main, "ConPlaceAddress.TxtPlace", "St Mary, Preston")
            Dim Husband As ASProbateMIIndividual = AddPerson(Main, 1)
            SetText(Husband, "conDeathDateCause.txtEventDate", "3 Jan 1860")
            SetText(Husband, "conAgeBirthDay.txtAge", "69")
            Dim Wife As ASProbateMIIndividual = AddPerson(Main, 2)
            SetText(Wife, "conDeathDateCause.txtEventDate", "5 Jun 1870")
            SetText(Wife, "conBurialDate.txtEventDate", "9 Jun 1870")
            CType(Member(Wife, "radCremation"), RadioButton).Checked = True
            Click(Main, "CmdAutoText")
            Assert.Contains("St Mary, Preston", Main.GetSourceText)

            Dim Choices As New List(Of String), Ages As New List(Of String)
            Save(Main, Choices, Ages)
            ' Neither has a death or burial yet: each page offers to create the fact.
            Assert.Equal({"Create death fact with the following suggested data:", "Create death fact with the following suggested data:",
                          "Create burial fact with the following suggested data:", "Create cremation fact with the following suggested data:"}, Choices.ToArray)
            ' The burial page shows the age it suggests and ticks, as the death page does.
            Assert.Equal({"69", "69"}, Ages.ToArray)
            Dim Gedcom As String = Saved()
            Assert.Matches("0 @S1@ SOUR\n1 TITL Monumental Inscription St Mary, Preston.*\n1 _TYPE Monumental Inscription\n1 TEXT ", Gedcom)
            Assert.Matches("0 @I1@ INDI\n(1 .*\n|2 .*\n)*1 DEAT\n2 DATE 3 JAN 1860\n2 PLAC St Mary, Preston\n2 AGE 69y\n2 SOUR @S1@\n", Gedcom)
            Assert.Matches("0 @I2@ INDI\n(1 .*\n|2 .*\n)*1 DEAT\n2 DATE 5 JUN 1870\n(2 .*\n)*2 SOUR @S1@\n1 CREM\n2 DATE 9 JUN 1870\n(2 .*\n)*2 SOUR @S1@\n", Gedcom)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub AnEntryWithNoPersonOrABadDateIsRefusedAndNothingIsWritten()
        Dim Main As frmMain = OpenMainWindow("07")
        Try
            Dim Before As String = Saved()
            Assert.Equal({"You have not specified any individuals for this will/probate entry!"}, Save(Main).ToArray)

            SetText(AddPerson(Main, 1), "conWillProbateDate.txtDate1", "31 Feb 1858")
            Assert.Equal({"A date entered for Thomas BROWN is not valid. Please re-enter it or leave it blank."}, Save(Main).ToArray)
            Assert.Equal(Before, Saved())
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub AWitnessWhoIsJustANameIsWrittenByNameAndTheKeyPersonCanMove()
        Dim Main As frmMain = OpenMainWindow("07")
        Try
            CType(Member(Main, "ConRefIDOther"), ASRefIDOther).Type = "Will"
            Dim Widow As ASProbateMIIndividual = AddPerson(Main, 2)
            Dim Testator As ASProbateMIIndividual = AddPerson(Main, 1)
            ' Ticking the second row makes it the testator and the first a witness.
            Click(Testator, "chkKeyPerson")
            Assert.True(Testator.KeyPerson)
            Assert.False(Widow.KeyPerson)
            Assert.Equal(2, Editor(Main).GetKeyPersonIndex)
            SetText(Testator, "conWillProbateDate.txtDate1", "12 Mar 1858")
            SetText(Widow, "conWillProbateRole.cmbRole1", "Executor")

            Click(Main, "tsbAddJustNameRow")
            Dim Walker As ASProbateMIIndividual = Editor(Main).Individuals.Last.conInd
            SetText(Walker, "conIndividual.TxtName", "John Walker")
            SetText(Walker, "conWillProbateRole.cmbRole1", "Heir")

            Save(Main)
            Assert.Matches("0 @I1@ INDI\n(1 .*\n|2 .*\n)*1 WILL\n2 DATE 12 MAR 1858\n2 SOUR @S1@\n2 _SHAR @I2@\n3 ROLE Executor\n3 SOUR @S1@\n2 _SHAN John Walker\n3 ROLE Heir\n3 SOUR @S1@\n", Saved())
        Finally
            CloseMainWindow()
        End Try
    End Sub

End Class
