Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text

Public Class FileTests

    ''' <summary>
    ''' Shows the main window as the program starts it, without the welcome window. The message
    ''' boxes of the start are answered and added to Shown; with no Shown there must be none.
    ''' </summary>
    Private Shared Function StartMainForm(Optional Shown As List(Of String) = Nothing) As frmMain
        Opt.SetBooleanValue("Show Startup", False)
        ' frmMain_Load reads the options again from what was saved.
        Opt.SaveOptions()
        Dim F As frmMain = Member(MyForms, "frmMain")
        Dim Boxes As List(Of String) = AnswerMessageBoxes(Sub() F.Show())
        Application.DoEvents()
        If Shown Is Nothing Then Assert.Empty(Boxes) Else Shown.AddRange(Boxes)
        Return F
    End Function

    Private Shared Function GedcomLines(CharSet As String) As String()
        Return {"0 HEAD", "1 SOUR TEST", "1 GEDC", "2 VERS 5.5.1", "2 FORM LINEAGE-LINKED", "1 CHAR " & CharSet,
                "0 @I1@ INDI", "1 NAME José /Müller/", "1 SEX M", "1 BIRT", "2 DATE 3 MAR 1841", "2 PLAC Zürich",
                "",
                "0 @I2@ INDI", "1 NAME Françoise /Lefèvre/", "1 SEX F", "0 TRLR"}
    End Function

    <Fact>
    Public Sub AccentedUtf8AndAnsiFilesWithABlankLineKeepEverythingThroughOpenAndAnEmptySave()
        LoadStartUpObjects()
        Dim F As frmMain = StartMainForm()
        Dim Folder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "files")
        Directory.CreateDirectory(Folder)

        ' UTF-8 with and without a byte order mark, and ANSI (Windows-1252); Unix or Windows line ends.
        For Each Kind As Tuple(Of String, String, Encoding, String) In {Tuple.Create("utf8 bom", "UTF-8", CType(New UTF8Encoding(True), Encoding), vbLf),
                                                                          Tuple.Create("utf8", "UTF-8", CType(New UTF8Encoding(False), Encoding), vbCrLf),
                                                                          Tuple.Create("ansi", "ANSI", Encoding.GetEncoding(1252), vbLf)}
            Dim FileName As String = Path.Combine(Folder, Kind.Item1 & ".ged")
            Dim Lines() As String = GedcomLines(Kind.Item2)
            File.WriteAllBytes(FileName, Kind.Item3.GetPreamble.Concat(Kind.Item3.GetBytes(String.Join(Kind.Item4, Lines) & Kind.Item4)).ToArray)

            ' Opened from File > Recent Files.
            Opt.SetStringValue("Recent1", FileName)
            Assert.Empty(AnswerMessageBoxes(Sub() Click(F, "RecentFilesToolStripMenuItem_Click", "menRecentFiles1")))
            Assert.Equal(FileName, CurrentGEDCOMFilePath)
            Dim Names As List(Of String) = GL.Cast(Of clsGEDCOMNode).Where(Function(N) N.keyword = "NAME").Select(Function(N) N.value).ToList
            Assert.Equal({"José /Müller/", "Françoise /Lefèvre/"}, Names)

            ' The save every entry ends with, with nothing entered: the same text in the same
            ' encoding (and byte order mark), written with Windows line ends and without the blank line.
            Assert.True(GL.WriteFile(CurrentGEDCOMFilePath, F))
            Dim Expected() As Byte = Kind.Item3.GetPreamble.Concat(Kind.Item3.GetBytes(String.Join(vbCrLf, Lines.Where(Function(L) L <> "")) & vbCrLf)).ToArray
            Assert.Equal(Expected, File.ReadAllBytes(FileName))
        Next

        ' A save that stops partway on an error (here a letter the ANSI file can't hold, in a name
        ' before a long place) and is answered Retry once the name is put right writes the whole
        ' file on the retry. The same error answered Cancel leaves the file free for the next save.
        Dim Ansi As Encoding = Encoding.GetEncoding(1252, EncoderFallback.ExceptionFallback, DecoderFallback.ExceptionFallback)
        GetType(clsGEDCOMTree).GetField("Fileencoding", Flags).SetValue(GL, Ansi)
        Dim Name As clsGEDCOMNode = GL.Cast(Of clsGEDCOMNode).First(Function(N) N.keyword = "NAME")
        Name.value = "Józef /Łukasiewicz/"
        Dim Place As String = String.Join(", ", Enumerable.Repeat("Zürich", 300))
        GL.Cast(Of clsGEDCOMNode).First(Function(N) N.keyword = "PLAC").value = Place
        Dim Answers As New List(Of DialogResult)
        Using Ticker As New Timer With {.Interval = 100}
            AddHandler Ticker.Tick, Sub()
                                        For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(Shown) Shown.GetType.Name = "MessageBoxForm" AndAlso Shown.Visible).ToList
                                            Name.value = "José /Müller/"
                                            Box.DialogResult = If(Answers.Count = 0, DialogResult.Retry, DialogResult.Cancel)
                                            Answers.Add(Box.DialogResult)
                                        Next
                                    End Sub
            Ticker.Start()
            Assert.True(GL.WriteFile(CurrentGEDCOMFilePath, F))
            Name.value = "Józef /Łukasiewicz/"
            Assert.False(GL.WriteFile(CurrentGEDCOMFilePath, F))
            Assert.True(GL.WriteFile(CurrentGEDCOMFilePath, F))
        End Using
        Assert.Equal(New DialogResult() {DialogResult.Retry, DialogResult.Cancel}, Answers.ToArray)
        Assert.Equal(Ansi.GetBytes(String.Join(vbCrLf, GedcomLines("ANSI").Where(Function(L) L <> "").Select(Function(L) If(L = "2 PLAC Zürich", "2 PLAC " & Place, L))) & vbCrLf), File.ReadAllBytes(CurrentGEDCOMFilePath))
        CloseMainWindow(F)
    End Sub

    ''' <summary>
    ''' The program reads its arguments from the process (Environment.GetCommandLineArgs); Mono's
    ''' runtime takes new ones through its embedding call.
    ''' </summary>
    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(argc As Integer, argv() As String) As Integer
    End Function

    Private Shared Function ParseCommandLine(ParamArray Arguments() As String) As CommandLineArgumentClass
        Dim Was() As String = Environment.GetCommandLineArgs()
        Try
            mono_runtime_set_main_args(Arguments.Length + 1, {Was(0)}.Concat(Arguments).ToArray)
            Return New CommandLineArgumentClass
        Finally
            mono_runtime_set_main_args(Was.Length, Was)
        End Try
    End Function

    <Fact>
    Public Sub FileOnTheCommandLineIsOpenedAtStartInsteadOfTheDefaultFile()
        LoadStartUpObjects()
        Dim Folder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "command line")
        Directory.CreateDirectory(Folder)
        Dim Named As String = Path.Combine(Folder, "named file.ged")
        Dim DefaultFile As String = Path.Combine(Folder, "default.ged")
        File.WriteAllLines(Named, GedcomLines("UTF-8"))
        File.WriteAllLines(DefaultFile, GedcomLines("UTF-8"))
        Opt.SetStringValue("Default File", DefaultFile)

        CommandLineArguments = ParseCommandLine("-FILE", Named, "-CLOSE")
        Dim F As frmMain = StartMainForm()
        Assert.Equal(Named, CurrentGEDCOMFilePath)
        Assert.True(CommandLineArguments.CloseAfterSave)
        CloseMainWindow(F)
        ' A file opened with the program (its path the only argument).
        Assert.Equal(Named, ParseCommandLine(Named).OpenFile())

        ' A missing file is reported, and then not even the default file is opened.
        CommandLineArguments = ParseCommandLine("-FILE", Path.Combine(Folder, "missing.ged"))
        Opt.SetStringValue("Default File", DefaultFile)
        Dim Shown As New List(Of String)
        F = StartMainForm(Shown)
        Assert.Equal({"The file specified '" & Path.Combine(Folder, "missing.ged") & "' does not exist and therefore can not be loaded"}, Shown)
        Assert.Equal("", CurrentGEDCOMFilePath)
        CloseMainWindow(F)
        CommandLineArguments = ParseCommandLine() ' as a start with no arguments
    End Sub

    <Fact>
    Public Sub UpdateCheckShowsANewerVersionAndSaysWhenUpToDate()
        LoadStartUpObjects()
        Dim F As frmMain = StartMainForm()
        Dim Free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Free.Start()
        Dim Port As Integer = CType(Free.LocalEndpoint, IPEndPoint).Port
        Free.Stop()
        Dim Served As String = ""
        ' The stand-in update server of stubs/UpdateServer, answering with the version Served holds.
        Using Listener As HttpListener = UpdateServer.Serve(Port, Function() Served)
            Opt.SetStringValue("UpdateCheckAddress", "http://127.0.0.1:" & Port & "/update.xml")

            Dim Ours() As String = GetApplicationProductVersion().Split("."c)
            Served = (CInt(Ours(0)) + 1) & ".0.0"
            Dim Titles As New List(Of String)
            Assert.Empty(WithDialog(Of frmUpdates)(Sub() Click(F, "menUpdates_Click"), Sub(Shown) Titles.Add(Shown.Controls.Find("LabTitle", True)(0).Text)))
            Assert.Equal({"Ancestral Sources v" & Served & " is now available to download."}, Titles)

            Served = String.Join(".", Ours)
            Assert.Equal({"You already have the latest version of Ancestral Sources."}, AnswerMessageBoxes(Sub() Click(F, "menUpdates_Click")))
        End Using
        ' With the server gone the manual check reports the error.
        Assert.StartsWith("Error checking for update: ", AnswerMessageBoxes(Sub() Click(F, "menUpdates_Click")).Single)
        CloseMainWindow(F)
    End Sub

End Class
