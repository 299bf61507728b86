Public Class StartupTests

    <Fact>
    Public Sub StartUpObjectsLoadFromTheShippedDataFiles()
        LoadStartUpObjects()

        Dim SettingsFolder As String = Opt.GetStringValue("Settings Folder", "00")
        Assert.True(File.Exists(SettingsFolder.Replace("\", "/") & "/Settings.xml"))
        Assert.Equal("8.0.5.0", Opt.GetStringValue("Version", "00"))

        ' Census templates for more than one country, each with its years.
        Dim Countries As ArrayList = CensusSettings.AllCountries("Census")
        Assert.True(Countries.Count > 1)
        Assert.NotNull(CensusSettings.FindCensus("Census", "UK", "1881"))

        ' An auto text template for every entry type.
        For Each EntryType As String In {OptCensus, OptBaptism, OptMarriage, OptDeath, OptBurial, OptBirth, OptProbate, OptMI}
            Assert.True(AutoTextFunctions.AutoTextTemplateCountThisSource(EntryType) > 0, EntryType)
        Next
    End Sub

End Class
