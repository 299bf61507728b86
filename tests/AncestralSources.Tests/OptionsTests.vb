Imports System.Reflection

Public Class OptionsTests

    Private Shared Function MyForms() As Object
        Return GetType(frmMain).Assembly.GetType("AncestralSources.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing, Nothing)
    End Function

    ''' <summary>
    ''' Puts the main window back as before the program's start: no default instance (setting
    ''' My.Forms.frmMain to Nothing, which disposes one left open) and no entry type or census yet.
    ''' The next frmMain uses them while it is made and loaded: its name controls would reach for
    ''' the default instance being made, and its Load would shade the columns of a census it has not.
    ''' </summary>
    Private Shared Sub ClearMainForm()
        MyForms.GetType.GetProperty("frmMain").SetValue(MyForms, Nothing, Nothing)
        CurrentEntryType = Nothing
        CurrentCensus = Nothing
        CensusIndividuals.Clear()
    End Sub

    ''' <summary>
    ''' A new frmMain default instance, made as at the program's start.
    ''' </summary>
    Private Shared Function MainForm() As frmMain
        ClearMainForm()
        Return MyForms.GetType.GetProperty("frmMain").GetValue(MyForms, Nothing)
    End Function

    Private Shared Function Find(Of T As Control)(Parent As Control, Name As String) As T
        Return CType(Parent.Controls.Find(Name, True).Single, T)
    End Function

    ''' <summary>
    ''' Runs Tools > Options on the main window and, once the dialog shows, Change on it (which
    ''' ends with OK or Cancel). The dialog is closed in any case, so a failing Change cannot block.
    ''' </summary>
    Private Shared Sub RunOptions(F As frmMain, Change As Action(Of Form))
        Dim Done As Boolean = False
        Dim Failure As Exception = Nothing
        Using Ticker As New Timer With {.Interval = 100}
            AddHandler Ticker.Tick, Sub()
                                        For Each Dialog As frmOptions In Application.OpenForms.OfType(Of frmOptions).Where(Function(D) D.Visible And Not Done).ToList
                                            Done = True
                                            Try
                                                Change(Dialog)
                                            Catch ex As Exception
                                                Failure = ex
                                            End Try
                                            If Dialog.Visible Then Dialog.Close()
                                        Next
                                    End Sub
            Ticker.Start()
            Assert.Empty(AnswerMessageBoxes(Sub() GetType(frmMain).GetMethod("MenOptions_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(F, {Nothing, EventArgs.Empty})))
        End Using
        Assert.True(Done)
        If Failure IsNot Nothing Then Throw New Exception("Options dialog: " & Failure.Message, Failure)
    End Sub

    ''' <summary>
    ''' The census long title template of the current method, the census assessment (QUAY 2) and
    ''' "always show toolbar labels" changed as a user changes them.
    ''' </summary>
    Private Shared Sub ChangeCensusOptions(Dialog As Form, Template As String)
        Dim Types As ComboBox = Find(Of ComboBox)(Dialog, "ddlSourceType")
        Types.SelectedItem = Types.Items.Cast(Of strucListbox).First(Function(I) I.Data = "Census")
        Find(Of TextBox)(Find(Of Control)(Dialog, "conTitle"), "txtTemplate").Text = Template
        Find(Of ComboBox)(Dialog, "ddlAssessment").SelectedIndex = 3
        Find(Of CheckBox)(Dialog, "chkAlwaysShowToolBarLabels").Checked = True
    End Sub

    <Fact>
    Public Sub OKSavesTheChangedOptionsAndCancelLeavesEveryValueAsItWas()
        LoadStartUpObjects()
        GL = Nothing ' no file open, as at a fresh start
        Opt.SetBooleanValue("Show Startup", False)
        ' frmMain_Load reads the options again from what was saved.
        Opt.SaveOptions()
        Dim F As frmMain = MainForm()
        Assert.Empty(AnswerMessageBoxes(Sub() F.Show()))
        Application.DoEvents()
        Dim TemplateKey As String = "Method" & Opt.GetIntegerValue("Method", OptCensus) & "TitleTemplate"
        Dim TemplateWas As String = Opt.GetStringValue(TemplateKey, OptCensus)
        Dim Baptism As ToolStripItem = GetType(frmMain).GetProperty("tsbBaptism", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(F, Nothing)

        ' Cancel, after another source type was chosen (which writes the census options left).
        RunOptions(F, Sub(Dialog)
                          ChangeCensusOptions(Dialog, "Census {YEAR} at {PLACE}")
                          Dim Types As ComboBox = Find(Of ComboBox)(Dialog, "ddlSourceType")
                          Types.SelectedItem = Types.Items.Cast(Of strucListbox).First(Function(I) I.Data = "Baptism")
                          Find(Of Button)(Dialog, "cmdCancel").PerformClick()
                      End Sub)
        Assert.Equal(TemplateWas, Opt.GetStringValue(TemplateKey, OptCensus))
        Assert.Equal("", Opt.GetStringValue("CertaintyAssessment", OptCensus))
        Assert.Equal("", Opt.GetStringValue("Assessment", OptCensus))
        Assert.False(Opt.GetBooleanValue("AlwaysShowToolBarLabels", OptGeneral))
        Assert.True(String.IsNullOrEmpty(Baptism.Text))

        RunOptions(F, Sub(Dialog)
                          ChangeCensusOptions(Dialog, "Census {YEAR} at {PLACE}")
                          Find(Of Button)(Dialog, "cmdOK").PerformClick()
                      End Sub)
        Assert.Equal("Census {YEAR} at {PLACE}", Opt.GetStringValue(TemplateKey, OptCensus))
        Assert.Equal("2", Opt.GetStringValue("CertaintyAssessment", OptCensus))
        Assert.Equal("2", Opt.GetStringValue("Assessment", OptCensus))
        ' As an entry reads it, with a tree loaded.
        GL = New clsGEDCOMTree
        Assert.Equal("2", GetAssessment(OptCensus))
        Assert.True(Opt.GetBooleanValue("AlwaysShowToolBarLabels", OptGeneral))
        ' The toolbar labels show at once.
        Assert.Equal("Baptism", Baptism.Text)

        AnswerMessageBoxes(Sub() F.Close(), DialogResult.No)
        ClearMainForm()
        GL = Nothing
    End Sub

End Class
