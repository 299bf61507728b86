Imports System.Reflection

''' <summary>
''' The program keeps its settings under $HOME (the Documents folder and Mono's registry), which
''' tests.runsettings points at a folder of the tests' own. Each test that starts the program's
''' objects begins from an empty home, as on a first start. The helpers every test class shares.
''' </summary>
Public Module TestHome

    Public Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' The program's My.Forms, whose frmMain is the main window's default instance.
    ''' </summary>
    Public ReadOnly MyForms As Object = GetType(frmMain).Assembly.GetType("AncestralSources.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing, Nothing)

    Public Sub StartFresh()
        ' Mono leaves the separator off the base folder of the test AppDomain, which the program
        ' joins to its data file names as the program's own start does with it.
        If Not AppDomain.CurrentDomain.BaseDirectory.EndsWith("/") Then
            Dim Setup As AppDomainSetup = GetType(AppDomain).GetProperty("SetupInformationNoCopy", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(AppDomain.CurrentDomain, Nothing)
            Setup.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory & "/"
        End If
        CloseMainWindow()
        Dim Home As String = Environment.GetEnvironmentVariable("HOME")
        Assert.Contains("ancestralsources-tests-home", Home)
        ' Mono keeps the registry it has read in memory: the program's keys go through its API.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Ancestral Sources", False)
        If Directory.Exists(Home) Then Directory.Delete(Home, True)
        Directory.CreateDirectory(Home)
    End Sub

    ''' <summary>
    ''' Puts the main window back as before the program's start: the image viewer and the window go
    ''' (setting My.Forms.frmMain to Nothing disposes it), with no file, entry type or census. The
    ''' next frmMain uses them while it is made and loaded: its name controls would reach for the
    ''' default instance being made, and its Load would shade the columns of a census it has not.
    ''' Main, where given, is first cleared as File > Close clears it, then closed as the user
    ''' closes it, its questions answered No.
    ''' </summary>
    Public Sub CloseMainWindow(Optional Main As frmMain = Nothing)
        If ImageForm IsNot Nothing Then ImageForm.Dispose() : ImageForm = Nothing
        If Main IsNot Nothing Then
            AnswerMessageBoxes(Sub()
                                   Main.ClearAndDisableMainScreenAndEntryVariables(True)
                                   Main.Close()
                               End Sub, DialogResult.No)
        End If
        MyForms.GetType.GetProperty("frmMain").SetValue(MyForms, Nothing, Nothing)
        GL = Nothing
        CurrentEntryType = Nothing
        CurrentCensus = Nothing
        CensusIndividuals.Clear()
    End Sub

    ''' <summary>
    ''' The start-up objects frmMain_Load creates, in its order.
    ''' </summary>
    Public Sub LoadStartUpObjects()
        StartFresh()
        Opt = New clsOptions
        AutoTextFunctions = New clsAutoText(True)
        CensusSettings = New clsCensusSettings(True)
    End Sub

    ''' <summary>
    ''' A fresh home whose default file holds the GEDCOM lines Family (no file where Family is
    ''' Nothing), opened by a new main window on the entry type as after a restart. The retain form
    ''' and the birth pages are off, so a save shows only message boxes and the program's other
    ''' pages. Settings runs before the window loads the options. A message box at the start fails.
    ''' </summary>
    Public Function OpenMainWindow(Optional Family As String = Nothing, Optional EntryType As String = OptCensus, Optional Settings As Action = Nothing) As frmMain
        LoadStartUpObjects()
        If Family IsNot Nothing Then Opt.SetStringValue("Default File", GedcomFile(Family))
        Opt.SetBooleanValue("Show Startup", False)
        Opt.SetStringValue("CurrentEntryType", EntryType)
        Opt.SetBooleanValue("DisplayRetainForm", False, EntryType)
        Opt.SetBooleanValue("BirthEvents", False, EntryType)
        If Settings IsNot Nothing Then Settings()
        ' frmMain_Load reads the options again from what was saved.
        Opt.SaveOptions()
        CommandLineArguments.Failed = False
        Dim Main As frmMain = Member(MyForms, "frmMain")
        Assert.Empty(AnswerMessageBoxes(Sub() Main.Show()))
        Application.DoEvents()
        Return Main
    End Function

    ''' <summary>
    ''' Writes the GEDCOM lines (joined by "|") and their trailer to a file in the home, and returns
    ''' its name.
    ''' </summary>
    Public Function GedcomFile(Lines As String) As String
        Dim FileName As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "family", "family.ged")
        Directory.CreateDirectory(Path.GetDirectoryName(FileName))
        File.WriteAllText(FileName, Lines.Replace("|", vbCrLf) & "0 TRLR" & vbCrLf)
        Return FileName
    End Function

    ''' <summary>
    ''' The default file as the program saved it, with Unix line ends.
    ''' </summary>
    Public Function Saved() As String
        Return File.ReadAllText(Opt.GetStringValue("Default File", "00")).Replace(vbCr, "")
    End Function

    ''' <summary>
    ''' A control or value of the program's reached by its (Friend) names, such as
    ''' "ConPlaceAddress.TxtPlace"; a property whose indexes are all optional is read without them.
    ''' </summary>
    Public Function Member(Owner As Object, Names As String) As Object
        For Each Name As String In Names.Split("."c)
            Dim OwnerType As Type = Owner.GetType
            Do
                Dim Prop As PropertyInfo = OwnerType.GetProperty(Name, Flags)
                If Prop IsNot Nothing AndAlso Prop.GetIndexParameters.All(Function(Index) Index.IsOptional) Then
                    Owner = Prop.GetValue(Owner, Prop.GetIndexParameters.Select(Function(Index) Index.DefaultValue).ToArray) : Exit Do
                End If
                Dim Field As FieldInfo = OwnerType.GetField(Name, Flags)
                If Field IsNot Nothing Then Owner = Field.GetValue(Owner) : Exit Do
                OwnerType = OwnerType.BaseType
            Loop
        Next
        Return Owner
    End Function

    Public Sub SetText(Owner As Object, Names As String, Text As String)
        CType(Member(Owner, Names), Control).Text = Text
    End Sub

    ''' <summary>
    ''' Presses Auto as the user does. Where it opens its menu of templates (census has a plain and
    ''' a rich text Default), the plain text Default is chosen from it.
    ''' </summary>
    Public Sub ChooseAutoText(Main As frmMain)
        Click(Main, "CmdAutoText_Click")
        Dim Menu As ContextMenuStrip = Member(Main, "ContextMenuAutoText")
        If Menu.Visible Then
            Menu.Items.Cast(Of ToolStripItem).First(Function(Item) Not CType(Item.Tag, clsAutoText.clsAutoTextTemplate).RTF).PerformClick()
            Menu.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clicks the named button, menu or toolbar item, link or check box as the user does. A name
    ''' ending in _Click is a handler of Owner's, run as its menu item's Click runs it, with the item
    ''' named MenuItem as sender.
    ''' </summary>
    Public Sub Click(Owner As Object, Names As String, Optional MenuItem As String = Nothing)
        If Names.EndsWith("_Click") Then
            Owner.GetType.GetMethod(Names, Flags).Invoke(Owner, {If(MenuItem Is Nothing, Nothing, Member(Owner, MenuItem)), EventArgs.Empty})
            Return
        End If
        Dim Item As Object = Member(Owner, Names)
        If TypeOf Item Is ToolStripItem Then
            CType(Item, ToolStripItem).PerformClick()
        ElseIf TypeOf Item Is LinkLabel Then
            GetType(LinkLabel).GetMethod("OnLinkClicked", Flags).Invoke(Item, {New LinkLabelLinkClickedEventArgs(Nothing)})
        ElseIf TypeOf Item Is Button Then
            CType(Item, Button).PerformClick()
        Else
            ' A check box has no PerformClick; a click is what ticks it.
            GetType(Control).GetMethod("OnClick", Flags).Invoke(Item, {EventArgs.Empty})
        End If
    End Sub

    ''' <summary>
    ''' Runs Action and hands each dialog of type T that it opens to Answer, which fills it in and
    ''' closes it as a user would (or it is closed); message boxes meanwhile are answered OK. Returns
    ''' their texts.
    ''' </summary>
    Public Function WithDialog(Of T As Form)(Action As Action, Answer As Action(Of T)) As List(Of String)
        Dim Answered As New List(Of Form)
        Using Ticker As New Timer With {.Interval = 200}
            AddHandler Ticker.Tick, Sub()
                                        For Each Dialog As T In Application.OpenForms.OfType(Of T).ToList
                                            If Dialog.Visible AndAlso Not Answered.Contains(Dialog) Then
                                                Answered.Add(Dialog)
                                                Answer(Dialog)
                                                ' A dialog that refused the answer is closed, so the test never waits.
                                                If Dialog.Visible Then Dialog.Close()
                                            End If
                                        Next
                                    End Sub
            Ticker.Start()
            Return AnswerMessageBoxes(Action)
        End Using
    End Function

    ''' <summary>
    ''' Runs the main window's menu handler and, once a dialog of type T shows, Work on it. The
    ''' dialog is closed in any case (its questions answered OK), so a failing Work cannot block.
    ''' Returns the texts of the message boxes shown meanwhile.
    ''' </summary>
    Public Function RunMenu(Of T As Form)(Main As frmMain, Handler As String, Work As Action(Of T)) As List(Of String)
        Dim Done As Boolean = False
        Dim Failure As Exception = Nothing
        Dim Shown As List(Of String) = WithDialog(Of T)(Sub() Click(Main, Handler),
                                                         Sub(Dialog)
                                                             Done = True
                                                             Try
                                                                 Work(Dialog)
                                                             Catch ex As Exception
                                                                 Failure = ex
                                                             End Try
                                                         End Sub)
        Assert.True(Done)
        If Failure IsNot Nothing Then Throw New Exception(GetType(T).Name & ": " & Failure.ToString, Failure)
        Return Shown
    End Function

    ''' <summary>
    ''' Runs Action on this thread and answers each message box the program shows meanwhile with
    ''' Answer, as a user pressing that button would. Returns the texts the boxes showed.
    ''' </summary>
    Public Function AnswerMessageBoxes(Action As Action, Optional Answer As DialogResult = DialogResult.OK) As List(Of String)
        Dim Shown As New List(Of String)
        Dim BoxText As FieldInfo = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic).GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Using Ticker As New Timer With {.Interval = 100}
            AddHandler Ticker.Tick, Sub()
                                        For Each Box As Form In Application.OpenForms.Cast(Of Form).ToList
                                            If Box.GetType Is BoxText.DeclaringType AndAlso Box.Visible Then
                                                Shown.Add(CStr(BoxText.GetValue(Box)))
                                                Box.DialogResult = Answer
                                            End If
                                        Next
                                    End Sub
            Ticker.Start()
            Action()
        End Using
        Return Shown
    End Function

End Module
