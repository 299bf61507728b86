Imports System.Reflection

''' <summary>
''' Tools dialogs reached from the main window's menus: Flag Batch Add, Address merge and
''' Census Source Convert, each run from its menu on a family file of the test's own.
''' </summary>
Public Class ToolsDialogTests

    Private Const Family As String =
        "0 HEAD|1 SOUR TESTS|1 GEDC|2 VERS 5.5.1|2 FORM LINEAGE-LINKED|1 CHAR UTF-8|" &
        "0 @I1@ INDI|1 NAME William /Hartley/|1 SEX M|1 CENS|2 DATE 3 APR 1881|2 PLAC Halifax, Yorkshire, England|2 ADDR High St|2 SOUR @S1@|1 FAMS @F1@|" &
        "0 @I2@ INDI|1 NAME Mary /Sutcliffe/|1 SEX F|1 CENS|2 DATE 3 APR 1881|2 PLAC Halifax, Yorkshire, England|2 ADDR High Street|2 SOUR @S1@|1 FAMS @F1@|" &
        "0 @I3@ INDI|1 NAME Ann /Greenwood/|1 SEX F|1 _FLGS|2 __CENSUS1881 In 1881 census|" &
        "0 @F1@ FAM|1 HUSB @I1@|1 WIFE @I2@|" &
        "0 @S1@ SOUR|1 TITL 1881 Census Halifax|"

    ''' <summary>
    ''' The family opened by a new main window on the census entry; FileName gets the file's name.
    ''' </summary>
    Private Shared Function OpenMainWindow(ByRef FileName As String) As frmMain
        Dim Main As frmMain = TestHome.OpenMainWindow(Family)
        FileName = Opt.GetStringValue("Default File", "00")
        Return Main
    End Function

    <Fact>
    Public Sub FlagBatchAddWritesTheFlagToEveryPersonOfTheSource()
        Dim FileName As String = Nothing
        Dim Main As frmMain = OpenMainWindow(FileName)
        ' A full log file of this minute, which the new log file of the save must not write over.
        Dim FullLog As String = Path.Combine(Opt.GetStringValue("Logfile Folder", "00"), "ASLogFrom" & Format(Now, "yyyy-MM-dd HHmm") & ".xml")
        File.WriteAllText(FullLog, "<?xml version=""1.0""?><LogEntries><Entry><EntryID>200</EntryID></Entry></LogEntries>")
        Dim Shown = RunMenu(Of frmFlagBatch)(Main, "menFlagBatchAdd_Click",
            Sub(Dialog)
                Dim Sources As ComboBox = Member(Dialog, "PanSourcePicker.ddlSources")
                Sources.SelectedItem = Sources.Items.Cast(Of strucListbox).First(Function(I) I.Data.Contains("1881 Census Halifax"))
                Dim FlagList As ComboBox = Member(Dialog, "cmbFlag")
                ' The flag another person of the file has.
                FlagList.SelectedItem = FlagList.Items.Cast(Of clsGEDCOMTree.strucFlags).Single(Function(F) F.FlagTag = "__CENSUS1881")
                Assert.Equal("2", CType(Member(Dialog, "lblWithoutFlag"), Label).Text)
                CType(Member(Dialog, "cmdAddFlags"), Button).PerformClick()
                Assert.Equal("2", CType(Member(Dialog, "lblWithFlag"), Label).Text)
                CType(Member(Dialog, "cmdSave"), Button).PerformClick()
            End Sub)
        Assert.Contains("The flag changes have been saved to your file", Shown)
        Assert.Contains("<EntryID>200</EntryID>", File.ReadAllText(FullLog))
        ' The saved flag lines are not left in the log for the next entry.
        Assert.Empty(CType(Member(ASLog, "TopLevelEntries"), IList))
        Dim Lines As String() = File.ReadAllLines(FileName)
        Assert.Equal(3, Lines.Count(Function(L) L = "1 _FLGS"))
        Assert.Equal(3, Lines.Count(Function(L) L = "2 __CENSUS1881 In 1881 census"))
        CloseMainWindow(Main)
    End Sub

    <Fact>
    Public Sub AddressMergeWritesTheMergedAddressUnderThePlace()
        Dim FileName As String = Nothing
        Dim Main As frmMain = OpenMainWindow(FileName)
        Dim Shown = RunMenu(Of frmAddressMerge)(Main, "menAddressMerge_Click",
            Sub(Dialog)
                Dim Places As ListBox = Member(Dialog, "lstPlace")
                Places.SelectedItem = Places.Items.Cast(Of clsGEDCOMTree.GEDCOMPlaces).Single(Function(P) P.place = "Halifax, Yorkshire, England")
                Dim Addresses As ListBox = Member(Dialog, "lstAddress")
                Assert.Equal({"High St", "High Street"}, Addresses.Items.Cast(Of String).ToArray)
                For Each Address As String In {"High St", "High Street"}
                    Addresses.SelectedItem = Address
                    CType(Member(Dialog, "cmdAdd"), Button).PerformClick()
                Next
                CType(Member(Dialog, "txtMergeAddress"), TextBox).Text = "High Street"
                CType(Member(Dialog, "cmdMerge"), Button).PerformClick()
                Assert.Equal({"High Street"}, Addresses.Items.Cast(Of String).ToArray)
                CType(Member(Dialog, "cmdOK"), Button).PerformClick()
            End Sub)
        Assert.Contains("Are you sure you want to rename these 2 addresses to 'High Street'?", Shown)
        Dim Lines As String() = File.ReadAllLines(FileName)
        Assert.Equal(2, Lines.Count(Function(L) L = "2 ADDR High Street"))
        Assert.DoesNotContain("2 ADDR High St", Lines)
        ' The first address of Halifax goes on the merge list of Dialog, to be merged to Target.
        Dim Halifax As clsGEDCOMTree.GEDCOMPlaces = GL.places.Values.Cast(Of clsGEDCOMTree.GEDCOMPlaces).Single(Function(P) P.place = "Halifax, Yorkshire, England")
        Dim ChooseForMerge = Sub(Dialog As frmAddressMerge, Target As String)
                                 CType(Member(Dialog, "lstPlace"), ListBox).SelectedItem = Halifax
                                 CType(Member(Dialog, "lstAddress"), ListBox).SelectedIndex = 0
                                 Click(Dialog, "cmdAdd")
                                 SetText(Dialog, "txtMergeAddress", Target)
                             End Sub
        ' Merged twice (to Main St, then to Market St) and left without saving: Yes puts back the
        ' addresses they had before.
        Dim Again As New frmAddressMerge
        Again.Show()
        For Each Target As String In {"Main St", "Market St"}
            ChooseForMerge(Again, Target)
            AnswerMessageBoxes(Sub() Click(Again, "cmdMerge"))
        Next
        Assert.Equal({"Market St", "Market St"}, Halifax.addressnodes.Select(Function(N) N.value).ToArray)
        Assert.Contains("There are unsaved changes. Are you sure you want to leave this screen without saving them?", AnswerMessageBoxes(Sub() Again.Close(), DialogResult.Yes))
        Assert.Equal({"High Street", "High Street"}, Halifax.addressnodes.Select(Function(N) N.value).ToArray)
        ' A backup that fails (its folder is a file here) keeps the dialog open with the merge not
        ' written; Save writes it once the backup works.
        Opt.SetStringValue("Backup Folder", FileName)
        Dim Unsaved As New frmAddressMerge
        Unsaved.Show()
        ChooseForMerge(Unsaved, "Main St")
        AnswerMessageBoxes(Sub() Click(Unsaved, "cmdMerge"))
        Assert.Contains("An error occurred creating the backup file.", String.Join("", AnswerMessageBoxes(Sub() Click(Unsaved, "cmdOK"), DialogResult.Cancel)))
        Assert.True(Unsaved.Visible)
        Assert.Equal(2, File.ReadAllLines(FileName).Count(Function(L) L = "2 ADDR High Street"))
        ' A folder of its own: the first save's backup may have this second's name.
        Opt.SetStringValue("Backup Folder", Path.GetDirectoryName(FileName))
        AnswerMessageBoxes(Sub() Click(Unsaved, "cmdOK"))
        Assert.Equal(2, File.ReadAllLines(FileName).Count(Function(L) L = "2 ADDR Main St"))
        ' Editing the place filter loses the place selection, and Merge with it.
        RunMenu(Of frmAddressMerge)(Main, "menAddressMerge_Click",
            Sub(Dialog)
                ChooseForMerge(Dialog, "Market St")
                Assert.True(CType(Member(Dialog, "cmdMerge"), Button).Enabled)
                SetText(Dialog, "txtPlace", "Hal")
                Assert.Null(CType(Member(Dialog, "lstPlace"), ListBox).SelectedItem)
                Assert.False(CType(Member(Dialog, "cmdMerge"), Button).Enabled)
            End Sub)
        CloseMainWindow(Main)
    End Sub

    <Fact>
    Public Sub SourceConvertSplitsLineFeedOnlyCensusTextIntoGridRows()
        Dim FileName As String = Nothing
        Dim Main As frmMain = OpenMainWindow(FileName)
        ' An old-style source text, heading and reference line; the screen lists only sources with text.
        GL.AddTextNodesBelowAfterReplace(GL.sources(1), clsGEDCOMTree.enumAddTextNodeType.Below, "TEXT", "1881 Census Halifax" & vbCrLf & "Reference: RG11/4400 folio 5 page 3")
        Dim Rows As List(Of String) = Nothing
        Dim Shown = RunMenu(Of frmSourceConvert)(Main, "menSourceConvert_Click",
            Sub(Dialog)
                ' The menu shows the default instance, which the note editor and grid undo reach.
                Assert.Same(Dialog, Member(MyForms, "frmSourceConvert"))
                Dim Sources As ComboBox = Member(Dialog, "conFilter.ddlSources")
                Sources.SelectedItem = Sources.Items.Cast(Of strucListbox).First(Function(I) I.Data.Contains("1881 Census Halifax"))
                ' The source's text as Mono's text box holds it, with lone LF line ends; Scan reads it.
                CType(Member(Dialog, "TabSourceText"), TabControl).SelectedIndex = 0
                CType(Member(Dialog, "txtOriginal"), TextBox).Text = String.Join(vbLf, {"Name  Relation  Cond  Age  Occupation  Born",
                                                        "William Hartley  Head  Mar  61  Wool Comber  Halifax",
                                                        "Mary Hartley  Wife  Mar  58  Weaver  Heptonstall",
                                                        "John Hartley  Son  Unm  35  Weaver  Halifax"})
                CType(Member(Dialog, "cmdScan"), Button).PerformClick()
                Dim Grid As DataGridView = Member(Dialog, "GrdCensus")
                Rows = Grid.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) CStr(R.Cells(0).Value)).ToList
                ' The Auto list offers the shipped rich-text census template, whose text Save writes.
                Assert.Equal("Default", CType(Member(Dialog, "ddlAutoTemplate"), ComboBox).Text)
                CType(Member(Dialog, "cmdConfirm"), Button).PerformClick()
            End Sub)
        Assert.Equal({"Name", "William Hartley", "Mary Hartley", "John Hartley"}, Rows.ToArray)
        Assert.Empty(Shown)
        Dim Lines As String() = File.ReadAllLines(FileName)
        Assert.Contains("2 CONT <row> <rec=1,""William Hartley"",text> | Head | Mar | 61 | Wool Comber | Halifax </row>", Lines)
        Assert.Contains("2 CONT <row> <rec=2,""Mary Hartley"",text> | Wife | Mar | 58 | Weaver | Heptonstall </row>", Lines)
        Assert.Equal(2, Lines.Count(Function(L) L = "2 SOUR @S1@"))
        CloseMainWindow(Main)
    End Sub

End Class
