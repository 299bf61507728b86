Imports System.Net
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text

Public Class FileTests

    Private Shared Function MainForm() As frmMain
        Dim MyProject As Type = GetType(frmMain).Assembly.GetType("AncestralSources.My.MyProject")
        Dim Forms As Object = MyProject.GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing, Nothing)
        Return Forms.GetType.GetProperty("frmMain", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Forms, Nothing)
    End Function

    ''' <summary>
    ''' Runs a handler of frmMain as its menu item's Click does.
    ''' </summary>
    Private Shared Sub Click(Form As frmMain, Handler As String, Optional MenuItem As String = Nothing)
        Dim Sender As Object = If(MenuItem Is Nothing, Nothing, GetType(frmMain).GetProperty(MenuItem, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Form, Nothing))
        GetType(frmMain).GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Form, {Sender, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Shows the main window as the program starts it, without the welcome window.
    ''' </summary>
    Private Shared Function StartMainForm() As frmMain
        Opt.SetBooleanValue("Show Startup", False)
        Dim F As frmMain = MainForm()
        F.Show()
        Application.DoEvents()
        Return F
    End Function

    Private Shared Sub CloseMainForm(F As frmMain)
        AnswerMessageBoxes(Sub() F.Close(), DialogResult.No)
        CurrentGEDCOMFilePath = ""
    End Sub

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

        ' UTF-8 with a byte order mark and Unix line ends; ANSI (Windows-1252) with Windows ones.
        For Each Kind As Tuple(Of String, Encoding, String) In {Tuple.Create("UTF-8", CType(New UTF8Encoding(True), Encoding), vbLf), Tuple.Create("ANSI", Encoding.GetEncoding(1252), vbCrLf)}
            Dim FileName As String = Path.Combine(Folder, Kind.Item1 & ".ged")
            Dim Lines() As String = GedcomLines(Kind.Item1)
            File.WriteAllBytes(FileName, Kind.Item2.GetPreamble.Concat(Kind.Item2.GetBytes(String.Join(Kind.Item3, Lines) & Kind.Item3)).ToArray)

            ' Opened from File > Recent Files.
            Opt.SetStringValue("Recent1", FileName)
            Assert.Empty(AnswerMessageBoxes(Sub() Click(F, "RecentFilesToolStripMenuItem_Click", "menRecentFiles1")))
            Assert.Equal(FileName, CurrentGEDCOMFilePath)
            Dim Names As List(Of String) = GL.Cast(Of clsGEDCOMNode).Where(Function(N) N.keyword = "NAME").Select(Function(N) N.value).ToList
            Assert.Equal({"José /Müller/", "Françoise /Lefèvre/"}, Names)

            ' The save every entry ends with, with nothing entered: the same text in the same
            ' encoding (and byte order mark), written with Windows line ends and without the blank line.
            Assert.True(GL.WriteFile(CurrentGEDCOMFilePath, F))
            Dim Expected() As Byte = Kind.Item2.GetPreamble.Concat(Kind.Item2.GetBytes(String.Join(vbCrLf, Lines.Where(Function(L) L <> "")) & vbCrLf)).ToArray
            Assert.Equal(Expected, File.ReadAllBytes(FileName))
        Next
        CloseMainForm(F)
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
        CloseMainForm(F)

        ' A missing file is reported, and then not even the default file is opened.
        CommandLineArguments = ParseCommandLine("-FILE", Path.Combine(Folder, "missing.ged"))
        Opt.SetStringValue("Default File", DefaultFile)
        Dim Shown As List(Of String) = AnswerMessageBoxes(Sub() F = StartMainForm())
        Assert.Equal({"The file specified '" & Path.Combine(Folder, "missing.ged") & "' does not exist and therefore can not be loaded"}, Shown)
        Assert.Equal("", CurrentGEDCOMFilePath)
        CloseMainForm(F)
        CommandLineArguments = New CommandLineArgumentClass
    End Sub

    ''' <summary>
    ''' Runs Action and closes each frmUpdates it shows, returning their titles.
    ''' </summary>
    Private Shared Function CloseUpdateForms(Action As Action) As List(Of String)
        Dim Titles As New List(Of String)
        Using Ticker As New Timer With {.Interval = 100}
            AddHandler Ticker.Tick, Sub()
                                        For Each Shown As frmUpdates In Application.OpenForms.OfType(Of frmUpdates).Where(Function(U) U.Visible).ToList
                                            Titles.Add(Shown.Controls.Find("LabTitle", True)(0).Text)
                                            Shown.Close()
                                        Next
                                    End Sub
            Ticker.Start()
            Action()
        End Using
        Return Titles
    End Function

    <Fact>
    Public Sub UpdateCheckShowsANewerVersionAndSaysWhenUpToDate()
        LoadStartUpObjects()
        Dim F As frmMain = StartMainForm()
        Dim Free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Free.Start()
        Dim Root As String = "http://127.0.0.1:" & CType(Free.LocalEndpoint, IPEndPoint).Port & "/"
        Free.Stop()
        Dim Served As String = ""
        Using Listener As New HttpListener
            Listener.Prefixes.Add(Root)
            Listener.Start()
            Dim Serve As AsyncCallback = Nothing
            Serve = Sub(Result As IAsyncResult)
                        Dim Context As HttpListenerContext
                        Try
                            Context = Listener.EndGetContext(Result)
                        Catch ex As Exception
                            Return ' stopped
                        End Try
                        Listener.BeginGetContext(Serve, Nothing)
                        Dim Body() As Byte = Encoding.UTF8.GetBytes("<Update><Version>" & Served & "</Version><Info>" & Root & "info</Info><Download>" & Root & "download</Download></Update>")
                        Context.Response.ContentType = "text/xml"
                        Context.Response.OutputStream.Write(Body, 0, Body.Length)
                        Context.Response.Close()
                    End Sub
            Listener.BeginGetContext(Serve, Nothing)
            Opt.SetStringValue("UpdateCheckAddress", Root & "update.xml")

            Dim Ours() As String = GetApplicationProductVersion().Split("."c)
            Served = (CInt(Ours(0)) + 1) & ".0.0"
            Assert.Equal({"Ancestral Sources v" & Served & " is now available to download."}, CloseUpdateForms(Sub() Click(F, "menUpdates_Click")))

            Served = String.Join(".", Ours)
            Assert.Equal({"You already have the latest version of Ancestral Sources."}, AnswerMessageBoxes(Sub() Click(F, "menUpdates_Click")))
        End Using
        CloseMainForm(F)
    End Sub

End Class
