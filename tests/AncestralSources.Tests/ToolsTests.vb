''' <summary>
''' The tools dialogs, each opened from its menu on the real main window and driven
''' through its own controls: the autotext template editor, Edit Lists, and the options backup
''' (through the routine its menu calls once a file name is chosen).
''' </summary>
Public Class ToolsTests

    <Fact>
    Public Sub AutoTextTemplateSavedIsInTheFileAndOfferedToTheNextCensusEntry()
        Dim F As frmMain = OpenMainWindow()
        Dim Template As String = "{YEAR} census at {ADDRESS}" & vbCrLf & "Second line"
        Dim Shown As List(Of String) = RunMenu(Of frmAutoTextTemplate)(F, "menAutoTextTemplateEditor_Click",
            Sub(Dialog)
                Assert.Equal("Census", CType(CType(Member(Dialog, "ddlSourceType"), ComboBox).SelectedItem, strucListbox).Data)
                CType(Member(Dialog, "txtTitle"), Control).Text = "Tests template"
                CType(Member(Dialog, "rtfTemplate"), Control).Text = Template
                Click(Dialog, "cmdSave")
                Click(Dialog, "cmdClose")
            End Sub)
        Assert.Empty(Shown)
        CloseMainWindow(F)
        Dim Saved As String = File.ReadAllText(Path.Combine(Opt.GetStringValue("Settings Folder", "00"), "AutoText.xml"))
        Assert.Contains("Tests template", Saved)
        ' The next census entry's autotext, read again from the file.
        AutoTextFunctions = New clsAutoText(True)
        Dim Found = AutoTextFunctions.AutoTextTemplates.Single(Function(A) A.Title = "Tests template")
        Assert.Equal("01", Found.SourceType)
        Assert.Equal(Template.Replace(vbCrLf, vbLf), Found.Template.Replace(vbCrLf, vbLf))
    End Sub

    <Fact>
    Public Sub EditListsSavesAnAddedItemAndRefusesADuplicate()
        Dim F As frmMain = OpenMainWindow()
        Dim Duplicate As List(Of String) = Nothing
        Dim Shown As List(Of String) = RunMenu(Of frmLists)(F, "EditListsMenuItem_Click",
            Sub(Dialog)
                Dim Lists As ComboBox = Member(Dialog, "cmbList")
                Lists.SelectedItem = Lists.Items.Cast(Of clsOptions.ASListRecord).First(Function(L) L.Title = "Occupation")
                Dim Item As TextBox = Member(Dialog, "txtItem")
                Click(Dialog, "cmdAddFlatButton")
                Item.Text = "Handloom Weaver"
                Click(Dialog, "cmdSave")
                ' A list of the user's own, then back to Occupation.
                Click(Dialog, "cmdDuplicate")
                Lists.SelectedItem = Lists.Items.Cast(Of clsOptions.ASListRecord).First(Function(L) L.Title = "Occupation")
                ' The same item a second time.
                Click(Dialog, "cmdAddFlatButton")
                Item.Text = "Handloom Weaver"
                Click(Dialog, "cmdSave")
            End Sub)
        CloseMainWindow(F)
        Assert.Contains("You can't have two identical items in the list.", Shown)
        Dim Occupations As List(Of String) = Opt.ASList.First(Function(L) L.Title = "Occupation").Item
        Assert.Equal(1, Occupations.Where(Function(I) I = "Handloom Weaver").Count)
        ' The next start reads it back from the settings file.
        Opt = New clsOptions
        Assert.Contains("Handloom Weaver", Opt.ASList.Single(Function(L) L.Title = "Occupation - Copy").Item)
        ' Offered by the editors' occupation lists.
        Dim Offered As New ComboBox
        Opt.ASListAddToControl("Occupation", Offered)
        Assert.Contains("Handloom Weaver", Offered.Items.Cast(Of Object).Select(Function(I) I.ToString))
    End Sub

    <Fact>
    Public Sub EditListsAsksBeforeAnUnsavedRemovalIsLost()
        Dim F As frmMain = OpenMainWindow()
        Dim Shown As List(Of String) = RunMenu(Of frmLists)(F, "EditListsMenuItem_Click",
            Sub(Dialog)
                Dim Lists As ComboBox = Member(Dialog, "cmbList")
                Lists.SelectedItem = Lists.Items.Cast(Of clsOptions.ASListRecord).First(Function(L) L.Title = "Occupation")
                CType(Member(Dialog, "lstListItems"), ListBox).SelectedIndex = 0
                Click(Dialog, "cmdRemoveFlatButton")
                Lists.SelectedItem = Lists.Items.Cast(Of clsOptions.ASListRecord).First(Function(L) L.Title <> "Occupation")
            End Sub)
        CloseMainWindow(F)
        Assert.Equal({"Are you sure you want to lose changes made to this list?"}, Shown.ToArray)
    End Sub

    <Fact>
    Public Sub OptionsBackupBeforeAnyFileIsOpenedIsRestored()
        LoadStartUpObjects()
        GL = Nothing ' no file opened yet
        Dim FileName As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "family.ged")
        ' A local option (kept per computer, in LocalOptions).
        Opt.SetStringValue("Default File", FileName, "00", True, False)
        Opt.SaveOptions()
        Dim Backup As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "backup.zip")
        ' The routine BackupASOptions calls once the file name is chosen.
        Assert.Empty(AnswerMessageBoxes(Sub() GetType(clsOptions).GetMethod("SaveSettingsToZIP", Flags).Invoke(Opt, {Backup})))
        Dim Unzipped As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "unzipped")
        Dim ZipFile As Type = Type.GetType("System.IO.Compression.ZipFile, System.IO.Compression.FileSystem, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089", True)
        ZipFile.GetMethod("ExtractToDirectory", {GetType(String), GetType(String)}).Invoke(Nothing, {Backup, Unzipped})
        Dim Xml As String = Path.Combine(Unzipped, "RegSettings.xml")
        Assert.Equal(Environment.MachineName, XDocument.Load(Xml).Root.Element("LocalOptions").Attribute("Computer").Value)
        ' The restore (as frmRecover's OK reads it) accepts it without a message and puts the local
        ' option back.
        Opt.SetStringValue("Default File", "", "00", True, False)
        Assert.Empty(AnswerMessageBoxes(Sub() Opt.SaveOrLoadOptionsXML(False, Xml)))
        Assert.Equal(FileName, Opt.GetStringValue("Default File", "00"))
        ' A backup whose names differ in case is restored by frmRecover too.
        For Each Entry As String In Directory.GetFiles(Unzipped)
            File.Move(Entry, Path.Combine(Unzipped, Path.GetFileName(Entry).ToLower))
        Next
        Dim LowerCaseBackup As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "lowercase.zip")
        ZipFile.GetMethod("CreateFromDirectory", {GetType(String), GetType(String)}).Invoke(Nothing, {Unzipped, LowerCaseBackup})
        Dim AutoText As String = Path.Combine(Opt.GetStringValue("Settings Folder", "00"), "AutoText.xml")
        File.Delete(AutoText)
        Dim Shown = WithDialog(Of frmRecover)(Sub() Call New frmRecover().ShowDialog(LowerCaseBackup),
                                              Sub(Dialog)
                                                  Click(Dialog, "chkAutotext")
                                                  Click(Dialog, "cmdOK")
                                              End Sub)
        ShutDownFollowingSettingRestore = False
        Assert.Contains("Data has been restored successfully." & vbCrLf & vbCrLf & "Ancestral Sources will now close.", Shown)
        Assert.True(File.Exists(AutoText))
    End Sub

End Class
