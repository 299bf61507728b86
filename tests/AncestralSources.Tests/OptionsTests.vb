Public Class OptionsTests

    Private Shared Function Find(Of T As Control)(Parent As Control, Name As String) As T
        Return CType(Parent.Controls.Find(Name, True).Single, T)
    End Function

    ''' <summary>
    ''' Runs Tools > Options on the main window and, once the dialog shows, Change on it (which
    ''' ends with OK or Cancel). No message box may show.
    ''' </summary>
    Private Shared Sub RunOptions(F As frmMain, Change As Action(Of Form))
        Assert.Empty(RunMenu(Of frmOptions)(F, "MenOptions_Click", Change))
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
        Dim F As frmMain = OpenMainWindow() ' no file open, as at a fresh start
        Dim TemplateKey As String = "Method" & Opt.GetIntegerValue("Method", OptCensus) & "TitleTemplate"
        Dim TemplateWas As String = Opt.GetStringValue(TemplateKey, OptCensus)
        Dim Baptism As ToolStripItem = Member(F, "tsbBaptism")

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

        CloseMainWindow(F)
    End Sub

End Class
