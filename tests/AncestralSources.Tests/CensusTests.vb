Imports System.Reflection

''' <summary>
''' The census editor (entry type "01") and the main window's individual panel: the real main window
''' opens a family file of the test's own, people are found with the find boxes and added with the
''' list and the Select button, cells are typed through the grid's editors and the entry is saved
''' with the toolbar's save button.
''' </summary>
Public Class CensusTests

    ' Grid columns of the UK 1881 census.
    Private Const ColName As Integer = 0, ColRelation As Integer = 1, ColCondition As Integer = 2, ColAge As Integer = 3, ColOccupation As Integer = 5

    Private Const Family As String =
        "0 HEAD|1 SOUR TESTS|1 GEDC|2 VERS 5.5.1|2 FORM LINEAGE-LINKED|1 CHAR UTF-8|" &
        "0 @I1@ INDI|1 NAME William /Hartley/|1 SEX M|1 BIRT|2 DATE 12 MAR 1820|2 PLAC Halifax, Yorkshire, England|1 DEAT|2 DATE 5 JUN 1890|2 PLAC Halifax, Yorkshire, England|1 FAMS @F1@|" &
        "0 @I2@ INDI|1 NAME Mary /Sutcliffe/|1 SEX F|1 BIRT|2 DATE 3 JAN 1823|2 PLAC Heptonstall, Yorkshire, England|1 FAMS @F1@|" &
        "0 @I3@ INDI|1 NAME John /Hartley/|1 SEX M|1 BIRT|2 DATE 14 JUL 1845|2 PLAC Halifax, Yorkshire, England|1 FAMC @F1@|1 FAMS @F2@|" &
        "0 @I4@ INDI|1 NAME Ann /Greenwood/|1 SEX F|1 BIRT|2 DATE 22 FEB 1847|2 PLAC Todmorden, Yorkshire, England|1 FAMS @F2@|" &
        "0 @F1@ FAM|1 HUSB @I1@|1 WIFE @I2@|1 MARR|2 DATE 10 OCT 1843|1 CHIL @I3@|" &
        "0 @F2@ FAM|1 HUSB @I3@|1 WIFE @I4@|1 MARR|2 DATE 4 APR 1870|"

    Private Shared Function GetText(Owner As Object, Names As String) As String
        Return CType(Member(Owner, Names), Control).Text
    End Function

    ''' <summary>
    ''' Raises a control's event as the user's keys or focus would, through its protected On method.
    ''' </summary>
    Private Shared Sub Raise(Target As Control, OnMethod As String, Args As EventArgs)
        GetType(Control).GetMethod(OnMethod, Flags).Invoke(Target, {Args})
    End Sub

    ''' <summary>
    ''' The family opened by a new main window on the census entry.
    ''' </summary>
    Private Shared Function OpenMainWindow() As frmMain
        Return TestHome.OpenMainWindow(Family)
    End Function

    Private Shared Function Grid(Main As frmMain) As DataGridView
        Return Member(Main, "GrdCensus")
    End Function

    Private Shared Sub ChooseYear(Main As frmMain, Year As String)
        CType(Member(Main, "DDLCensusYear"), ComboBox).SelectedItem = Year
    End Sub

    ''' <summary>
    ''' Adds the person as the user does, with the list and the Select button.
    ''' </summary>
    Private Shared Sub AddPerson(Main As frmMain, ID As Long)
        Dim People As ListBox = Member(Main, "lstAllIndividuals")
        People.SelectedIndex = ListboxFindValue(People, ID)
        Click(Main, "CmdSelectIndividual")
    End Sub

    ''' <summary>
    ''' Types into a cell through the editor the grid opens on it, then leaves the cell for the row's
    ''' name, which commits the text.
    ''' </summary>
    Private Shared Sub TypeInCell(Main As frmMain, Row As Integer, Column As Integer, Text As String)
        Dim Census As DataGridView = Grid(Main)
        Census.CurrentCell = Census(Column, Row)
        If TypeOf Census.EditingControl Is ASTextBoxButtonEditingControl Then
            CType(Census.EditingControl, IDataGridViewEditingControl).EditingControlFormattedValue = Text
        Else
            Census.EditingControl.Text = Text
        End If
        Census.CurrentCell = Census(ColName, Row)
    End Sub

    ''' <summary>
    ''' Saves with the toolbar button, answering message boxes OK, and returns their messages.
    ''' </summary>
    Private Shared Function Save(Main As frmMain) As List(Of String)
        Return AnswerMessageBoxes(Sub() Click(Main, "tsbSaveFile"))
    End Function

    Private Shared Function FolderFiles(FolderOption As String) As String()
        Return Directory.GetFiles(Opt.GetStringValue(FolderOption, "00").Replace("\", "/"))
    End Function

    <Fact>
    Public Sub AHouseholdWithANewChildIsSavedWithSourceCensusAndOccupationFactsAndCitations()
        Dim Main As frmMain = OpenMainWindow()
        Try
            ChooseYear(Main, "1881")
            AddPerson(Main, 3)
            AddPerson(Main, 4)
            ' A daughter not in the file, made with Add Child while John is shown; the dialog adds
            ' her to the entry.
            Using Dialog As New Timer With {.Interval = 200}
                AddHandler Dialog.Tick, Sub()
                                            For Each NewPerson As FrmNewIndividual In Application.OpenForms.OfType(Of FrmNewIndividual).ToList
                                                If NewPerson.Visible Then
                                                    SetText(NewPerson, "txtname", "Ellen /Hartley/")
                                                    CType(Member(NewPerson, "ComGender"), ComboBox).SelectedItem = "Female"
                                                    Click(NewPerson, "cmdOK")
                                                End If
                                            Next
                                        End Sub
                Dialog.Start()
                Click(Main, "menAddNewChild")
            End Using
            Dim Census As DataGridView = Grid(Main)
            Assert.Equal(3, Census.RowCount)
            ' The suggested relations, conditions and ages, and the names, still there once the
            ' caret has moved on.
            Assert.Equal({"John Hartley", "Ann Greenwood", "Ellen Hartley"}, Enumerable.Range(0, 3).Select(Function(Row) CStr(Census(ColName, Row).Value)).ToArray)
            Assert.Equal({"Head", "Wife", "Daughter"}, Enumerable.Range(0, 3).Select(Function(Row) CStr(Census(ColRelation, Row).Value)).ToArray)
            Assert.Equal({"Mar", "Mar", "Unm"}, Enumerable.Range(0, 3).Select(Function(Row) CStr(Census(ColCondition, Row).Value)).ToArray)
            Assert.Equal("35", Census(ColAge, 0).Value)

            ' A new occupation is taken into the list without the grid's error message.
            Assert.Empty(AnswerMessageBoxes(Sub()
                                                 TypeInCell(Main, 2, ColAge, "4")
                                                 TypeInCell(Main, 0, ColOccupation, "Wool Comber")
                                                 TypeInCell(Main, 2, ColOccupation, "Scholar")
                                             End Sub))
            Assert.Equal({"4", "Wool Comber"}, {CStr(Census(ColAge, 2).Value), CStr(Census(ColOccupation, 0).Value)})
            SetText(Main, "ConPlaceAddress.TxtPlace", "Halifax, Yorkshire, England")
            SetText(Main, "ConPlaceAddress.CombAddresses", "12 Mill Lane")
            ChooseAutoText(Main)
            Assert.Contains("John Hartley,Head,Mar,35,M,Wool Comber", Main.GetSourceText)

            Save(Main)
            Dim Gedcom As String = Saved()
            Assert.Matches("0 @S1@ SOUR\n1 TITL Census 1881 Halifax, Yorkshire, England RG11 \(John Hartley\)\n1 _TYPE Census\n1 TEXT 1881 Census, UK\n", Gedcom)
            Assert.Matches("0 @I3@ INDI\n(1 .*\n|2 .*\n)*1 CENS\n2 DATE 3 APR 1881\n2 PLAC Halifax, Yorkshire, England\n2 ADDR 12 Mill Lane\n2 AGE 35y\n2 SOUR @S1@\n1 OCCU Wool Comber\n2 DATE 3 APR 1881\n2 PLAC Halifax, Yorkshire, England\n2 SOUR @S1@\n", Gedcom)
            Assert.Matches("0 @I4@ INDI\n(1 .*\n|2 .*\n)*1 CENS\n2 DATE 3 APR 1881\n2 PLAC Halifax, Yorkshire, England\n2 ADDR 12 Mill Lane\n2 AGE 34y\n2 SOUR @S1@\n", Gedcom)
            ' The new daughter is a child of John and Ann's family, with her own census facts.
            Assert.Matches("0 @I5@ INDI\n1 NAME Ellen /Hartley/\n2 SOUR @S1@\n1 SEX F\n1 FAMC @F2@\n(1 .*\n|2 .*\n|3 .*\n)*1 CENS\n2 DATE 3 APR 1881\n(2 .*\n)*2 AGE 4y\n2 SOUR @S1@\n1 OCCU Scholar\n", Gedcom)
            Assert.Matches("0 @F2@ FAM\n(1 .*\n|2 .*\n)*1 CHIL @I5@\n", Gedcom)
            ' A backup of the file came first and the save was logged.
            Assert.Single(FolderFiles("Backup Folder"))
            Assert.Contains("Census 1881", File.ReadAllText(FolderFiles("Logfile Folder").Single))
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub FindingByNameOrIDShowsThePersonAndTheirFamilyAndACountryBuildsItsGrid()
        Dim Main As frmMain = OpenMainWindow()
        Try
            ' Part of the last surname in the list, in any case.
            SetText(Main, "txtFindName", "sutc")
            Assert.Equal("Mary SUTCLIFFE [2]", GetText(Main, "labIndNameTitleFont"))
            Assert.Equal("3 Jan 1823 in Heptonstall, Yorkshire, England", GetText(Main, "labIndBirthDate"))
            Assert.Equal({"Hartley, William (b. 12 Mar 1820) [1]"}, CType(Member(Main, "lstSpouses"), ListBox).Items.Cast(Of Object).Select(Function(Item) Item.ToString).ToArray)

            ' The ID box takes digits only, and an ID typed there shows that person.
            Dim FindID As TextBox = Member(Main, "txtFindID")
            Dim Letter As New KeyPressEventArgs("x"c)
            Raise(FindID, "OnKeyPress", Letter)
            Assert.True(Letter.Handled)
            FindID.Text = "1"
            Raise(FindID, "OnKeyUp", New KeyEventArgs(Keys.D1))
            Assert.Equal("William HARTLEY [1]", GetText(Main, "labIndNameTitleFont"))
            Assert.Equal("5 Jun 1890 in Halifax, Yorkshire, England", GetText(Main, "LabIndDeathDate"))

            ' Choosing his child moves to the child, with both parents and the spouse.
            CType(Member(Main, "lstChildren"), ListBox).SelectedIndex = 0
            Assert.Equal("John HARTLEY [3]", GetText(Main, "labIndNameTitleFont"))
            Assert.Equal(2, CType(Member(Main, "lstParents"), ListBox).Items.Count)
            Assert.Equal("Greenwood, Ann (b. 22 Feb 1847) [4]", CType(Member(Main, "lstSpouses"), ListBox).Items(0).ToString)

            ' A country with a single census picks its year, date and reference and builds its grid.
            CType(Member(Main, "DDLCensusCountries"), ComboBox).SelectedItem = "USA"
            Assert.Equal("1880", CType(Member(Main, "DDLCensusYear"), ComboBox).SelectedItem)
            Assert.Equal("1 JUN 1880", GetText(Main, "txtcensusdate"))
            Assert.Equal({"Name", "Color", "Sex", "Age"}, Grid(Main).Columns.Cast(Of DataGridViewColumn).Take(4).Select(Function(Column) Column.HeaderText).ToArray)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub ASaveWithNoPersonOrABadDateIsRefusedAndNothingIsWritten()
        Dim Main As frmMain = OpenMainWindow()
        Try
            ChooseYear(Main, "1881")
            Dim Before As String = Saved()
            Assert.Equal({"Before saving you must first create your census entry"}, Save(Main).ToArray)

            AddPerson(Main, 3)
            Dim CensusDate As TextBox = Member(Main, "txtcensusdate")
            CensusDate.Text = "31 Feb 1881"
            Raise(CensusDate, "OnLostFocus", EventArgs.Empty)
            Assert.Equal("Invalid date", CType(Member(Main, "ErrEntryDate"), ErrorProvider).GetError(CensusDate))
            Assert.Equal({"You must enter a valid date for this census entry"}, Save(Main).ToArray)
            Assert.Equal(Before, Saved())
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub APersonIsAddedOnceAndAnotherYearClearsTheGridOnlyWhenTheUserAgrees()
        Dim Main As frmMain = OpenMainWindow()
        Try
            ChooseYear(Main, "1881")
            AddPerson(Main, 3)
            Assert.Equal({"You have already selected this individual for this census"}, AnswerMessageBoxes(Sub() AddPerson(Main, 3)).ToArray)
            Assert.Equal(1, Grid(Main).RowCount)

            Dim Asked As List(Of String) = AnswerMessageBoxes(Sub() ChooseYear(Main, "1851"), DialogResult.Cancel)
            Assert.Equal({"Are you sure you want to change the census year? Doing so will cause the individuals in the census table to be cleared"}, Asked.ToArray)
            Assert.Equal("1881", CType(Member(Main, "DDLCensusYear"), ComboBox).SelectedItem)
            Assert.Equal(1, Grid(Main).RowCount)

            AnswerMessageBoxes(Sub() ChooseYear(Main, "1851"))
            Assert.Equal(0, Grid(Main).RowCount)
            Assert.Equal("30 MAR 1851", GetText(Main, "txtcensusdate"))
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub RowsMovedOrRemovedKeepTheirPeopleWhenSaved()
        Dim Main As frmMain = OpenMainWindow()
        Try
            ChooseYear(Main, "1881")
            AddPerson(Main, 1)
            AddPerson(Main, 3)
            AddPerson(Main, 4)
            Dim Census As DataGridView = Grid(Main)
            ' William goes down one row and is then removed.
            Census.CurrentCell = Census(ColName, 0)
            Click(Main, "menCensusGridMoveDown")
            Assert.Equal("William Hartley", Census(ColName, 1).Value)
            ' The key person, the first row, moves with him.
            Assert.Equal("Is Key Person", CType(Member(Main, "menKeyPerson"), ToolStripMenuItem).Text)
            Click(Main, "menRemoveSelectedIndividualFromEntry")
            Assert.Equal({"John Hartley", "Ann Greenwood"}, Enumerable.Range(0, 2).Select(Function(Row) CStr(Census(ColName, Row).Value)).ToArray)
            SetText(Main, "ConPlaceAddress.TxtPlace", "Halifax, Yorkshire, England")

            Save(Main)
            Dim Gedcom As String = Saved()
            Assert.Matches("0 @I3@ INDI\n(1 .*\n|2 .*\n)*1 CENS\n2 DATE 3 APR 1881\n2 PLAC Halifax, Yorkshire, England\n2 AGE 35y\n", Gedcom)
            Assert.Matches("0 @I4@ INDI\n(1 .*\n|2 .*\n)*1 CENS\n2 DATE 3 APR 1881\n2 PLAC Halifax, Yorkshire, England\n2 AGE 34y\n", Gedcom)
            Assert.DoesNotMatch("0 @I1@ INDI\n(1 .*\n|2 .*\n)*1 CENS\n", Gedcom)
        Finally
            CloseMainWindow()
        End Try
    End Sub

    <Fact>
    Public Sub ADateTypedWithAutoTextOnGivesAWifeHerMarriedNameOnceItIsADate()
        Dim Main As frmMain = OpenMainWindow()
        Try
            ChooseYear(Main, "1851")
            AddPerson(Main, 1)
            AddPerson(Main, 2)
            ChooseAutoText(Main)
            ' The first digit of a date typed key by key is no date yet.
            Dim CensusDate As TextBox = Member(Main, "txtcensusdate")
            CensusDate.Text = "3"
            Assert.Contains("Mary Sutcliffe,Wife,Mar", Main.GetSourceText)
            CensusDate.Text = "30 MAR 1851"
            Assert.Contains("Mary Hartley,Wife,Mar", Main.GetSourceText)
        Finally
            CloseMainWindow()
        End Try
    End Sub

End Class
