''' <summary>
''' The birth, baptism, marriage, death and burial editors: the real main window opens a family file
''' of the test's own on the entry type, people are added with the list and the Select button (and
''' its menu), new people with the Add links and the new individual dialog, and each entry is saved
''' with the toolbar's save button, which validates and saves through BMDFunctions.
''' </summary>
Public Class EditorTests

    ' Two families over three generations: John and Mary Smith's son William married Robert and
    ' Ann Jones's daughter Sarah; their son is Thomas.
    Private Const Family As String =
        "0 HEAD|1 SOUR TESTS|1 GEDC|2 VERS 5.5.1|2 FORM LINEAGE-LINKED|1 CHAR UTF-8|" &
        "0 @I1@ INDI|1 NAME John /Smith/|1 SEX M|1 BIRT|2 DATE 3 MAR 1820|1 FAMS @F1@|" &
        "0 @I2@ INDI|1 NAME Mary /Brown/|1 SEX F|1 BIRT|2 DATE 1822|1 FAMS @F1@|" &
        "0 @I3@ INDI|1 NAME William /Smith/|1 SEX M|1 BIRT|2 DATE 12 JUN 1850|1 FAMC @F1@|1 FAMS @F3@|" &
        "0 @I4@ INDI|1 NAME Robert /Jones/|1 SEX M|1 BIRT|2 DATE 1818|1 FAMS @F2@|" &
        "0 @I5@ INDI|1 NAME Ann /Davies/|1 SEX F|1 FAMS @F2@|" &
        "0 @I6@ INDI|1 NAME Sarah /Jones/|1 SEX F|1 BIRT|2 DATE 5 APR 1852|1 FAMC @F2@|1 FAMS @F3@|" &
        "0 @I7@ INDI|1 NAME Edward /Jones/|1 SEX M|1 BIRT|2 DATE 1855|1 FAMC @F2@|" &
        "0 @I8@ INDI|1 NAME Thomas /Smith/|1 SEX M|1 FAMC @F3@|" &
        "0 @F1@ FAM|1 HUSB @I1@|1 WIFE @I2@|1 CHIL @I3@|1 MARR|2 DATE 1845|" &
        "0 @F2@ FAM|1 HUSB @I4@|1 WIFE @I5@|1 CHIL @I6@|1 CHIL @I7@|" &
        "0 @F3@ FAM|1 HUSB @I3@|1 WIFE @I6@|1 CHIL @I8@|"

    ''' <summary>
    ''' Runs Action while each dialog of type T that the program shows is answered by Answer, as the
    ''' user would fill and close it.
    ''' </summary>
    Private Shared Sub Answering(Of T As Form)(Answer As Action(Of T), Action As Action)
        Using Ticker As New Timer With {.Interval = 200}
            AddHandler Ticker.Tick, Sub()
                                        For Each Dialog As T In Application.OpenForms.OfType(Of T).ToList
                                            If Dialog.Visible Then Answer(Dialog)
                                        Next
                                    End Sub
            Ticker.Start()
            Action()
        End Using
    End Sub

    ''' <summary>
    ''' The new individual dialog filled in with a name and gender and closed with OK.
    ''' </summary>
    Private Shared Function NewPerson(Name As String, Gender As String) As Action(Of FrmNewIndividual)
        Return Sub(Dialog)
                   SetText(Dialog, "txtname", Name)
                   CType(Member(Dialog, "ComGender"), ComboBox).SelectedItem = Gender
                   Click(Dialog, "cmdOK")
               End Sub
    End Function

    ''' <summary>
    ''' The family or spouse chooser closed with its first item. A chooser shown again is cancelled,
    ''' so one offered over and over cannot hold the test.
    ''' </summary>
    Private Shared Function FirstChoice() As Action(Of frmMainChooseFamily)
        Dim Answered As Boolean = False
        Return Sub(Dialog)
                   If Not Answered Then CType(Member(Dialog, "lstFamilies"), ListBox).SelectedIndex = 0
                   Click(Dialog, If(Answered, "cmdCancel", "cmdOK"))
                   Answered = True
               End Sub
    End Function

    ''' <summary>
    ''' The family opened by a new main window on the entry type. The death pages are off too, so a
    ''' save shows only message boxes and the program's choosers.
    ''' </summary>
    Private Shared Function OpenMainWindow(EntryType As String) As frmMain
        Return TestHome.OpenMainWindow(Family, EntryType, Sub() Opt.SetBooleanValue("DeathEvents", False, EntryType))
    End Function

    ''' <summary>
    ''' Picks the person in the list and presses Select; where the program offers its menu of
    ''' boxes, the named item of it is clicked.
    ''' </summary>
    Private Shared Sub AddPerson(Main As frmMain, ID As Long, Optional MenuItem As String = Nothing)
        Dim People As ListBox = Member(Main, "lstAllIndividuals")
        People.SelectedIndex = ListboxFindValue(People, ID)
        Click(Main, "CmdSelectIndividual")
        If MenuItem IsNot Nothing Then
            Click(Main, MenuItem)
            CType(Member(Main, "ContextMenuIndividualSelect"), ContextMenuStrip).Close()
        End If
    End Sub

    Private Shared Function PersonIn(Main As frmMain, Box As String) As Long
        Return CType(Member(Main, Box), ASIndividualNameID).IndividualID
    End Function

    Private Shared Sub EnterEvent(Main As frmMain, EventDate As String, Place As String)
        SetText(Main, "ConEventDate.txtEventDate", EventDate)
        SetText(Main, "ConPlaceAddress.TxtPlace", Place)
    End Sub

    Private Shared LastSave As Date

    ''' <summary>
    ''' Fills the source text from the entry type's auto text with the Auto button and saves with
    ''' the toolbar button, answering message boxes with Answer. Returns their messages.
    ''' </summary>
    Private Shared Function Save(Main As frmMain, Optional Answer As DialogResult = DialogResult.OK) As List(Of String)
        Click(Main, "CmdAutoText")
        ' The backup made before each save is named to the second and is never overwritten, so
        ' saves come a second apart, as a user's do.
        Do While Now.ToString("HH:mm:ss") = LastSave.ToString("HH:mm:ss")
            Threading.Thread.Sleep(50)
        Loop
        Dim Asked As List(Of String) = AnswerMessageBoxes(Sub() Click(Main, "tsbSaveFile"), Answer)
        LastSave = Now
        Return Asked
    End Function

    <Fact>
    Public Sub ABirthOfAPersonRenamedInTheEditorAndOfANewChildAreSaved()
        Dim Main As frmMain = OpenMainWindow(OptBirth)
        Try
            ' Thomas, whose parents come with him, renamed with Change Name.
            AddPerson(Main, 8, "ContextMenuIndividualIndividual")
            Assert.Equal({3L, 6L}, {PersonIn(Main, "ConFatherNameID"), PersonIn(Main, "ConMotherNameID")})
            Answering(Of frmNameChange)(Sub(Dialog)
                                            SetText(Dialog, "txtname", "Thomas Henry /Smith/")
                                            Click(Dialog, "cmdOK")
                                        End Sub, Sub() Click(Main, "lnkNameChange"))
            Assert.Equal("Thomas Henry /Smith/", CType(Member(Main, "ConIndividualNameID.TxtName"), TextBox).Text)
            EnterEvent(Main, "14 Feb 1881", "Leeds, Yorkshire, England")
            Save(Main)
            Dim Gedcom As String = Saved()
            Assert.Matches("0 @I8@ INDI\n1 NAME Thomas Henry /Smith/\n2 SOUR @S1@\n([123] .*\n)*1 BIRT\n2 DATE 14 FEB 1881\n2 PLAC Leeds, Yorkshire, England\n2 SOUR @S1@\n", Gedcom)
            Assert.Matches("0 @S1@ SOUR\n1 TITL Birth Leeds, Yorkshire, England 14 Feb 1881 Thomas Henry Smith\n1 _TYPE Birth\n1 TEXT Birth of Thomas Henry Smith, male, on 14 Feb 1881.*\n2 CONT Father: William Smith,\n2 CONT Mother: Sarah Jones\n", Gedcom)

            ' A new daughter typed into the child's box; William as father brings his wife.
            AddPerson(Main, 3, "ContextMenuIndividualFather")
            Assert.Equal(6L, PersonIn(Main, "ConMotherNameID"))
            SetText(Main, "ConIndividualNameID.TxtName", "Mary Ann /Smith/")
            CType(Member(Main, "ConIndividualNameID.ddlGender"), ComboBox).SelectedIndex = 0
            EnterEvent(Main, "2 Sep 1883", "Leeds, Yorkshire, England")
            Assert.Contains("Do you want to add this Individual as a child of these parents William SMITH and Sarah JONES?", Save(Main, DialogResult.Yes))
            Gedcom = Saved()
            Assert.Matches("0 @I9@ INDI\n1 NAME Mary Ann /Smith/\n2 SOUR @S2@\n1 SEX F\n1 FAMC @F3@\n([123] .*\n)*1 BIRT\n2 DATE 2 SEP 1883\n2 PLAC Leeds, Yorkshire, England\n2 SOUR @S2@\n", Gedcom)
            Assert.Matches("0 @F3@ FAM\n([123] .*\n)*1 CHIL @I9@\n", Gedcom)

            ' A new son of John and Mary with a marriage date other than theirs: Cancel on the
            ' marriage question writes nothing, and the entry saved again with their date adds him
            ' once and cites their marriage.
            AddPerson(Main, 1, "ContextMenuIndividualFather")
            SetText(Main, "ConIndividualNameID.TxtName", "George /Smith/")
            CType(Member(Main, "ConIndividualNameID.ddlGender"), ComboBox).SelectedIndex = 1
            EnterEvent(Main, "4 Jul 1852", "Leeds, Yorkshire, England")
            SetText(Main, "conMarriageDate.txtEventDate", "1846")
            Answering(Of frmMarriageExisting)(Sub(Dialog) Click(Dialog, "cmdCancel"), Sub() Save(Main, DialogResult.Yes))
            Assert.Equal(Gedcom, Saved())
            SetText(Main, "conMarriageDate.txtEventDate", "1845")
            Save(Main, DialogResult.Yes)
            Gedcom = Saved()
            Assert.Matches("0 @I10@ INDI\n1 NAME George /Smith/\n2 SOUR @S3@\n1 SEX M\n1 FAMC @F1@\n", Gedcom)
            Assert.Matches("0 @F1@ FAM\n([123] .*\n)*1 MARR\n2 DATE 1845\n2 SOUR @S3@\n([123] .*\n)*1 CHIL @I10@\n", Gedcom)
            Assert.DoesNotContain("@I11@", Gedcom)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub ABaptismOfAPersonAndOneWithANewFatherAreSaved()
        Dim Main As frmMain = OpenMainWindow(OptBaptism)
        Try
            AddPerson(Main, 7, "ContextMenuIndividualIndividual")
            EnterEvent(Main, "20 May 1855", "Wakefield, Yorkshire, England")
            Save(Main)
            Assert.Matches("0 @I7@ INDI\n([123] .*\n)*1 BAPM\n2 DATE 20 MAY 1855\n2 PLAC Wakefield, Yorkshire, England\n2 SOUR @S1@\n", Saved())

            ' Robert has no parents in the file: his father is typed in, his mother left out.
            AddPerson(Main, 4, "ContextMenuIndividualIndividual")
            SetText(Main, "ConFatherNameID.TxtName", "David /Jones/")
            EnterEvent(Main, "10 May 1818", "Wakefield, Yorkshire, England")
            Dim Asked As List(Of String) = Save(Main, DialogResult.Yes)
            Assert.Contains("You haven't specified a mother for this individual. Are you sure this is what you intended?", Asked)
            Dim Gedcom As String = Saved()
            Assert.Matches("0 @I4@ INDI\n([123] .*\n)*1 BAPM\n2 DATE 10 MAY 1818\n2 PLAC Wakefield, Yorkshire, England\n2 SOUR @S2@\n([123] .*\n)*1 FAMC @F4@\n", Gedcom)
            Assert.Matches("0 @I9@ INDI\n1 NAME David /Jones/\n2 SOUR @S2@\n1 SEX M\n1 FAMS @F4@\n", Gedcom)
            Assert.Matches("0 @F4@ FAM\n1 HUSB @I9@\n1 CHIL @I4@\n", Gedcom)
            Assert.Matches("0 @S2@ SOUR\n1 TITL Baptism .*Robert Jones\n1 _TYPE Baptism\n1 TEXT Baptism of Robert Jones on 10 May 1818.*\n(2 CONT .*\n)*2 CONT Father: David Jones,\n", Gedcom)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub AnAssociationOpenedAgainAndUpdatedKeepsItsRelations()
        ' The user's own two-way baptism type "Godchild": godparent and godchild each get a relation.
        Dim OwnType As String = "<Entry SourceType=""02"" Title=""Godchild""><InFileOption>2</InFileOption><InFileMethod>5</InFileMethod>" &
            "<InFileDescription>Godparent</InFileDescription><InFileDescription2>Godchild</InFileDescription2><JustNameMethod>2</JustNameMethod></Entry>"
        Dim Main As frmMain = TestHome.OpenMainWindow(Family, OptBaptism,
            Sub() File.WriteAllText(Opt.GetStringValue("Settings Folder", "00").Replace("\", "/") & "/Associated.xml",
                                    File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "Associated.xml").Replace("</AssociatedIndividuals>", OwnType & "</AssociatedIndividuals>")))
        Try
            AddPerson(Main, 7, "ContextMenuIndividualIndividual")
            EnterEvent(Main, "20 May 1855", "Wakefield, Yorkshire, England")
            Dim Linked As ASLinkedIndividuals = Member(Main, "ConLinkedIndividuals")
            CType(Member(Main, "TabMainDetails"), TabControl).SelectedTab = Member(Main, "TabReference")
            Dim Types As ComboBox = Member(Linked, "ddlAssociation")
            Types.SelectedItem = Types.Items.Cast(Of strucListbox).First(Function(I) I.Data = "Godchild")
            AddPerson(Main, 4)
            SetText(Linked, "txtDescription", "Godfather")
            SetText(Linked, "txtDescription2", "Godson")
            Click(Linked, "cmdSave")
            ' Opened again from the list and updated unchanged.
            CType(Member(Linked, "lstAssociated"), ListBox).SelectedIndex = 0
            Assert.Equal({"Godfather", "Godson"}, {CType(Member(Linked, "txtDescription"), TextBox).Text, CType(Member(Linked, "txtDescription2"), TextBox).Text})
            Click(Linked, "cmdSave")
            Save(Main)
            Assert.Matches("0 @I4@ INDI\n([123] .*\n)*1 ASSO @I7@\n2 RELA Godson\n", Saved())
            Assert.Matches("0 @I7@ INDI\n([123] .*\n)*1 ASSO @I4@\n2 RELA Godfather\n", Saved())

            ' Godparents are witness roles, which this file (not from version 6 on) cannot hold:
            ' Replace with 'always ask' unticked makes them notes, on the later saves too.
            For Each Child As Long In {8, 6}
                AddPerson(Main, Child, "ContextMenuIndividualIndividual")
                EnterEvent(Main, "1 Jun 1856", "Wakefield, Yorkshire, England")
                CType(Member(Main, "TabMainDetails"), TabControl).SelectedTab = Member(Main, "TabReference")
                Types.SelectedItem = Types.Items.Cast(Of strucListbox).First(Function(I) I.Data = "Godparent")
                AddPerson(Main, 1)
                Click(Linked, "cmdSave")
                WithDialog(Of frmMessageBoxGeneric)(Sub() Save(Main), Sub(Dialog)
                                                                         CType(Member(Dialog, "ChkAgree"), CheckBox).Checked = False
                                                                         Click(Dialog, "cmd1")
                                                                     End Sub)
                Assert.Matches($"0 @I{Child}@ INDI\n([123] .*\n)*1 BAPM\n2 DATE 1 JUN 1856\n2 PLAC Wakefield, Yorkshire, England\n2 SOUR @S\d@\n2 NOTE Godparent: John Smith\n", Saved())
            Next
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub AMarriageWithStatusAndReligionAndOneToANewSpouseAreSaved()
        Dim Main As frmMain = OpenMainWindow(OptMarriage)
        Try
            ' William goes in as the groom, with his parents, and his wife is offered as the spouse.
            Answering(Of frmMainChooseFamily)(FirstChoice(), Sub() AddPerson(Main, 3))
            Assert.Equal({3L, 6L, 1L, 4L}, {PersonIn(Main, "ConIndividualNameID"), PersonIn(Main, "ConSpouseNameID"), PersonIn(Main, "ConFatherNameID"), PersonIn(Main, "ConSpouseFatherNameID")})
            SetText(Main, "ConIndividualMarriageStatus.cmbMarriageStatus", "Bachelor")
            SetText(Main, "ConIndividualMarriageStatus.txtReligion", "Church of England")
            SetText(Main, "ConSpouseMarriageStatus.cmbMarriageStatus", "Spinster")
            SetText(Main, "ConSpouseMarriageStatus.txtReligion", "Methodist")
            EnterEvent(Main, "15 Aug 1879", "Leeds, Yorkshire, England")
            ' Their family already has a child, so the program asks which family to use.
            Answering(Of frmMainChooseFamily)(FirstChoice(), Sub() Save(Main))
            Dim Gedcom As String = Saved()
            Assert.Matches("0 @F3@ FAM\n([123] .*\n)*1 MARR\n2 DATE 15 AUG 1879\n2 PLAC Leeds, Yorkshire, England\n2 SOUR @S1@\n", Gedcom)
            Assert.Matches("0 @I3@ INDI\n([123] .*\n)*1 RELI Church of England\n2 DATE 15 AUG 1879\n2 SOUR @S1@\n", Gedcom)
            Assert.Matches("0 @I6@ INDI\n([123] .*\n)*1 RELI Methodist\n2 DATE 15 AUG 1879\n2 SOUR @S1@\n", Gedcom)
            Assert.Matches("1 TEXT Marriage on 15 Aug 1879.*\n2 CONT William Smith, .*Bachelor.*\n2 CONT Sarah Jones, .*Spinster.*\n", Gedcom)

            ' Edward with a new wife made by Add Spouse.
            AddPerson(Main, 7)
            Answering(Of FrmNewIndividual)(NewPerson("Elizabeth /Taylor/", "Female"), Sub() Click(Main, "LnkAddSpouse"))
            Click(Main, "CmdSelectIndividual")
            Assert.Equal({7L, 9L}, {PersonIn(Main, "ConIndividualNameID"), PersonIn(Main, "ConSpouseNameID")})
            EnterEvent(Main, "3 Jun 1880", "Wakefield, Yorkshire, England")
            Save(Main)
            Gedcom = Saved()
            Assert.Matches("0 @I9@ INDI\n1 NAME Elizabeth /Taylor/\n2 SOUR @S2@\n1 SEX F\n1 FAMS @F4@\n", Gedcom)
            Assert.Matches("0 @F4@ FAM\n1 HUSB @I7@\n1 WIFE @I9@\n([123] .*\n)*1 MARR\n2 DATE 3 JUN 1880\n2 PLAC Wakefield, Yorkshire, England\n2 SOUR @S2@\n", Gedcom)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub ADeathWithItsCauseAndOneOfANewPersonAreSaved()
        Dim Main As frmMain = OpenMainWindow(OptDeath)
        Try
            ' John's families are offered; the dialog's choice fills the spouse box.
            Answering(Of frmChooseParentsOrSpouse)(Sub(Dialog) Click(Dialog, "cmdOK"), Sub() AddPerson(Main, 1))
            Assert.Equal({1L, 2L, -1L}, {PersonIn(Main, "ConIndividualNameID"), PersonIn(Main, "ConSpouseNameID"), PersonIn(Main, "ConFatherNameID")})
            EnterEvent(Main, "9 Nov 1890", "Leeds, Yorkshire, England")
            SetText(Main, "ConIndividualAgeBirthDay.txtAge", "70")
            SetText(Main, "ConCauseofDeath.txtCause", "Bronchitis")
            Save(Main)
            Dim Gedcom As String = Saved()
            Assert.Matches("0 @I1@ INDI\n([123] .*\n)*1 DEAT\n2 DATE 9 NOV 1890\n2 PLAC Leeds, Yorkshire, England\n2 AGE 70y\n2 CAUS Bronchitis\n2 SOUR @S1@\n", Gedcom)
            Assert.Matches("1 TEXT Death of John Smith.*\n(2 CONT .*\n)*2 CONT Cause of death: Bronchitis\n", Gedcom)

            ' Henry, made with Edit > New unrelated individual.
            Answering(Of FrmNewIndividual)(NewPerson("Henry /Brown/", "Male"), Sub() Click(Main, "menAddNewUnrelatedIndividualToolStripMenuItem"))
            Click(Main, "CmdSelectIndividual")
            Assert.Equal(9L, PersonIn(Main, "ConIndividualNameID"))
            EnterEvent(Main, "2 Feb 1895", "York, Yorkshire, England")
            Save(Main)
            Assert.Matches("0 @I9@ INDI\n1 NAME Henry /Brown/\n2 SOUR @S2@\n1 SEX M\n([123] .*\n)*1 DEAT\n2 DATE 2 FEB 1895\n2 PLAC York, Yorkshire, England\n2 SOUR @S2@\n", Saved())
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub ARegistrarUntickedInTheRetainFormStaysUnticked()
        Dim Main As frmMain = TestHome.OpenMainWindow(Family, OptDeath, Sub()
                                                                            Opt.SetBooleanValue("DeathEvents", False, OptDeath)
                                                                            Opt.SetBooleanValue("DisplayRetainForm", True, OptDeath)
                                                                        End Sub)
        Try
            Answering(Of frmChooseParentsOrSpouse)(Sub(Dialog) Click(Dialog, "cmdOK"), Sub() AddPerson(Main, 1))
            EnterEvent(Main, "9 Nov 1890", "Leeds, Yorkshire, England")
            SetText(Main, "ConMinister.txtMinister", "James Hall")
            Answering(Of frmRetainData)(Sub(Dialog)
                                            CType(Member(Dialog, "lvwRetain"), ListView).Items.Cast(Of ListViewItem).Single(Function(I) I.Text = "Registrar: James Hall").Checked = False
                                            Click(Dialog, "cmdOK")
                                        End Sub, Sub() Save(Main))
            ' The registrar's tick is the minister's option, which the next retain form reads.
            Assert.False(Opt.GetBooleanValue("RetainMinister", OptDeath))
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub ABurialAndTheCremationOfANewParentAreSavedWithTheirOwnCaptions()
        Dim Main As frmMain = OpenMainWindow(OptBurial)
        Try
            Answering(Of frmChooseParentsOrSpouse)(Sub(Dialog) Click(Dialog, "cmdOK"), Sub() AddPerson(Main, 1))
            EnterEvent(Main, "13 Nov 1890", "Leeds, Yorkshire, England")
            Assert.Equal("Burial Date:", CType(Member(Main, "ConEventDate"), ASEventDate).Caption)
            Save(Main)
            Assert.Matches("0 @I1@ INDI\n([123] .*\n)*1 BURI\n2 DATE 13 NOV 1890\n2 PLAC Leeds, Yorkshire, England\n2 SOUR @S1@\n", Saved())

            ' George, made with Add Parent on Mary, is cremated.
            Dim People As ListBox = Member(Main, "lstAllIndividuals")
            People.SelectedIndex = ListboxFindValue(People, 2)
            Answering(Of FrmNewIndividual)(NewPerson("George /Brown/", "Male"), Sub() Click(Main, "LnkAddParent"))
            Answering(Of frmChooseParentsOrSpouse)(Sub(Dialog) Click(Dialog, "cmdOK"), Sub() Click(Main, "CmdSelectIndividual"))
            Assert.Equal(9L, PersonIn(Main, "ConIndividualNameID"))
            CType(Member(Main, "ConBurialCremation"), ASMainDoubleOption).Option1Selected = False
            EnterEvent(Main, "20 Jan 1860", "York, Yorkshire, England")
            Assert.Equal("Cremation Date:", CType(Member(Main, "ConEventDate"), ASEventDate).Caption)
            Assert.StartsWith("Cremation York", CType(Member(Main, "TxtTitle"), TextBox).Text)
            Save(Main)
            Dim Gedcom As String = Saved()
            Assert.Matches("0 @I9@ INDI\n1 NAME George /Brown/\n2 SOUR @S2@\n1 SEX M\n1 FAMS @F4@\n([123] .*\n)*1 CREM\n2 DATE 20 JAN 1860\n2 PLAC York, Yorkshire, England\n2 SOUR @S2@\n", Gedcom)
            Assert.Matches("0 @F4@ FAM\n1 CHIL @I2@\n1 HUSB @I9@\n", Gedcom)
            Assert.Matches("1 _TYPE Cremation\n1 TEXT Cremation of George Brown", Gedcom)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub AnEntryWithoutItsMainPersonIsRefusedAndNothingIsWritten()
        For Each Refusal In {({OptMarriage, "You have not specified the individual for this marriage!"}),
                             ({OptDeath, "You have not specified the individual for this death!"}),
                             ({OptBurial, "You have not specified the individual for this burial!"})}
            Dim Main As frmMain = OpenMainWindow(Refusal(0))
            Try
                Dim Before As String = Saved()
                EnterEvent(Main, "1 Jan 1900", "York")
                Assert.Equal(Refusal(1), Save(Main).Last)
                Assert.Equal(Before, Saved())
            Finally
                CloseMainWindow()
            End Try
        Next

        ' A birth asks instead, and Cancel stops it.
        Dim Birth As frmMain = OpenMainWindow(OptBirth)
        Try
            For Each Warning As String In {"WarnIfNoRefID", "WarnIfNoImages", "WarnIfNoRegistrationDate"}
                Opt.SetBooleanValue(Warning, False, OptBirth)
            Next
            Dim Before As String = Saved()
            EnterEvent(Birth, "1 Jan 1900", "York")
            Assert.Equal({"Are you sure you want to create a birth for a new individual without specifying a name?"}, Save(Birth, DialogResult.Cancel).ToArray)
            Assert.Equal(Before, Saved())
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub ALetterTypedWithShiftIsReadAsItsCapital()
        ' Place completion matches the typed key against the suggestion (Mono keeps Shift in
        ' KeyValue).
        Assert.Equal("Y"c, GetKeyCharFromKeyCode(New KeyEventArgs(Keys.Y Or Keys.Shift)))
        Assert.Equal("y"c, GetKeyCharFromKeyCode(New KeyEventArgs(Keys.Y)))
    End Sub

End Class
