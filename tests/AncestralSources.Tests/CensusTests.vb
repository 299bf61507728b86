Imports System.Reflection

Public Class CensusTests

    Private Shared Function MainForm() As frmMain
        Dim MyProject As Type = GetType(frmMain).Assembly.GetType("AncestralSources.My.MyProject")
        Dim Forms As Object = MyProject.GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing, Nothing)
        Return Forms.GetType.GetProperty("frmMain", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Forms, Nothing)
    End Function

    Private Shared Function Member(Form As frmMain, Name As String) As Object
        Return GetType(frmMain).GetProperty(Name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Form, Nothing)
    End Function

    <Fact>
    Public Sub Probe()
        LoadStartUpObjects()
        Dim Folder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "census")
        Directory.CreateDirectory(Folder)
        Dim FileName As String = Path.Combine(Folder, "family.ged")
        File.Copy("/tmp/j/family.orig.ged", FileName)
        Opt.SetStringValue("Default File", FileName)
        Opt.SetBooleanValue("Show Startup", False)
        Opt.SaveOptions()
        CommandLineArguments.Failed = False
        Dim F As frmMain = MainForm()
        F.Show()
        Application.DoEvents()
        Dim Lst As ListBox = Member(F, "lstAllIndividuals")
        Console.WriteLine("items " & Lst.Items.Count)
        Dim Yr As ComboBox = Member(F, "DDLCensusYear")
        Yr.SelectedItem = "1881"
        Lst.SelectedIndex = ListboxFindValue(Lst, 3)
        Dim Grd As DataGridView = Member(F, "GrdCensus")
        CensusGridNewRow(New CensusIndividual(3), CurrentCensus)
        Console.WriteLine("direct name=" & CStr(Grd.Rows(0).Cells(0).Value) & " col0=" & CurrentCensus.Columns(0).Column.ToString & " fmt=" & CurrentCensus.Columns(0).Format)
        Grd.Rows.Clear()
        CensusIndividuals.Clear()
        SelectIndividualCensus(3, CurrentCensus)
        Console.WriteLine("sel name=" & CStr(Grd.Rows(0).Cells(0).Value) & " cur=" & Grd.CurrentCell.ColumnIndex & " inedit=" & Grd.IsCurrentCellInEditMode & " dirty=" & Grd.IsCurrentCellDirty)
        Console.WriteLine("refresh=" & Grd.RefreshEdit())
        Grd.CurrentCell = Grd.Rows(0).Cells(1)
        Console.WriteLine("cur name=" & CStr(Grd.Rows(0).Cells(0).Value) & " editmode " & Grd.EditMode.ToString)
        Grd.Focus()
        Console.WriteLine("focus name=" & CStr(Grd.Rows(0).Cells(0).Value))
        Application.DoEvents()
        Console.WriteLine("events name=" & CStr(Grd.Rows(0).Cells(0).Value))
        Grd.Rows.Clear()
        CensusIndividuals.Clear()
        CType(Member(F, "CmdSelectIndividual"), Button).PerformClick()
        Console.WriteLine("rows " & Grd.RowCount & " name=" & CStr(Grd.Rows(0).Cells(0).Value) & "| age=" & CStr(Grd.Rows(0).Cells(3).Value))
        Console.WriteLine("name formatted=" & CStr(Grd.Rows(0).Cells(0).FormattedValue) & " col type " & Grd.Columns(0).GetType.Name & " vis " & Grd.Columns(0).Visible & " fore " & Grd.Rows(0).Cells(0).InheritedStyle.ForeColor.ToString & " back " & Grd.Rows(0).Cells(0).InheritedStyle.BackColor.ToString)
        Console.WriteLine("GL name=" & GL.NameForenamesSurname(3, False, ""))
        Grd.Rows(0).Cells(0).Value = "X1"
        Console.WriteLine("after set=" & CStr(Grd.Rows(0).Cells(0).Value))
        Grd.Rows(0).Cells(0).ReadOnly = True
        Console.WriteLine("after ro=" & CStr(Grd.Rows(0).Cells(0).Value))
        F.Dispose()
    End Sub

End Class
