''' <summary>
''' The program keeps its settings under $HOME (the Documents folder and Mono's registry), which
''' tests.runsettings points at a folder of the tests' own. Each test that starts the program's
''' objects begins from an empty home, as on a first start.
''' </summary>
Public Module TestHome

    Public Sub StartFresh()
        ' Mono leaves the separator off the base folder of the test AppDomain, which the program
        ' joins to its data file names as the program's own start does with it.
        If Not AppDomain.CurrentDomain.BaseDirectory.EndsWith("/") Then
            Dim Setup As AppDomainSetup = GetType(AppDomain).GetProperty("SetupInformationNoCopy", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(AppDomain.CurrentDomain, Nothing)
            Setup.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory & "/"
        End If
        ' The main window of an earlier test goes, with the entry's globals, as before the program's
        ' start: the next window uses them while it is being made and loaded.
        Dim MyForms As Object = GetType(frmMain).Assembly.GetType("AncestralSources.My.MyProject").GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing, Nothing)
        MyForms.GetType.GetProperty("frmMain").SetValue(MyForms, Nothing, Nothing)
        CurrentEntryType = Nothing
        CurrentCensus = Nothing
        CensusIndividuals.Clear()
        Dim Home As String = Environment.GetEnvironmentVariable("HOME")
        Assert.Contains("ancestralsources-tests-home", Home)
        ' Mono keeps the registry it has read in memory: the program's keys go through its API.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Ancestral Sources", False)
        If Directory.Exists(Home) Then Directory.Delete(Home, True)
        Directory.CreateDirectory(Home)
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
    ''' Runs Action on this thread and answers each message box the program shows meanwhile with
    ''' Answer, as a user pressing that button would. Returns the texts the boxes showed.
    ''' </summary>
    Public Function AnswerMessageBoxes(Action As Action, Optional Answer As DialogResult = DialogResult.OK) As List(Of String)
        Dim Shown As New List(Of String)
        Dim BoxText As Reflection.FieldInfo = GetType(MessageBox).GetNestedType("MessageBoxForm", Reflection.BindingFlags.NonPublic).GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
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
