''' <summary>
''' Runs one dialog that imports, exports or resets census templates, or imports or exports
''' auto-text templates, depending on the mode passed to the ShowDialog overload. ShowDialog sets
''' the captions and help topic for that mode. It then fills the checked list either from a file
''' loaded into ImportCensus or ImportAutoText through LoadImportFile, or from the live
''' CensusSettings or AutoTextFunctions collections. For census modes the list holds clsCensus
''' objects directly, and for auto-text modes it holds clsAutoTextImportExportItem wrappers;
''' cmdOK_Click casts CheckedItems according to the same stored mode, so the mode and the list
''' contents must stay matched. On OK the checked items are either merged into the live settings and
''' saved, or copied into a fresh settings object and written to a file the user chooses.
''' </summary>
Public Class frmCensusCreatorImportExport


    ''' <summary>
    ''' Mode recorded by ShowDialog; cmdOK_Click branches on it to decide how CheckedItems are cast
    ''' and what is saved.
    ''' </summary>
    Private ImportExportResetMode As EnumTemplateImportExportType
    ''' <summary>
    ''' Set by LoadImportFile when no file path is obtained, so that ShowDialog closes instead of
    ''' showing the dialog.
    ''' </summary>
    Private ExitForm As Boolean = False
    ''' <summary>
    ''' Census settings loaded from the chosen file, or from Settings.xml in reset mode; its items
    ''' are what the list shows, and the checked ones are moved into the live CensusSettings on OK.
    ''' </summary>
    Private ImportCensus As clsCensusSettings
    ''' <summary>
    ''' Auto-text settings loaded from the chosen import file; its non-system templates are listed
    ''' wrapped in clsAutoTextImportExportItem.
    ''' </summary>
    Private ImportAutoText As clsAutoText
    ''' <summary>
    ''' Help topic id chosen per mode in ShowDialog and used by both the Help button and F1.
    ''' </summary>
    Private HelpTopic As String = ""

    ''' <summary>
    ''' List item used in auto-text modes so the list can show a composed title while still carrying
    ''' the template object that cmdOK_Click acts on.
    ''' </summary>
    Private Class clsAutoTextImportExportItem

        Public Title As String
        Public Template As clsAutoText.clsAutoTextTemplate

        ''' <summary>
        ''' CheckedListBox displays each item through ToString, so this makes the list show the
        ''' composed title rather than the class name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Title
        End Function
    End Class
    ''' <summary>
    ''' Configures the form for the requested mode and, unless loading was abandoned, shows it
    ''' modally. The mode must be stored here before the user can press OK, because every branch of
    ''' cmdOK_Click depends on it.
    ''' </summary>
    Public Overloads Function ShowDialog(ImportExportReset As EnumTemplateImportExportType) As DialogResult


        Call SetAllControlsVisibleAndRecord(Me)
        Call SetAllControlsInvisibleAgain(Me)

        ImportExportResetMode = ImportExportReset

        ' set the text to reflect whether it's importing or exporting
        If ImportExportReset = EnumTemplateImportExportType.ImportCensus Then
            Me.Text = "Ancestral Sources - Import Census Templates"
            HelpTopic = "60"

            Me.LabDescription.Text = "Choose templates to import:"
            Me.chkFactReset.Text = "Replace any currently specified fact recording method"
            Me.ToolTip1.SetToolTip(chkFactReset, "If this option is checked then any existing templates that you have " &
                vbCrLf & "specified to use a particular fact will be reset to either 'default'" &
                vbCrLf & "or a fact specified in the template file ")

            Me.chkFactReset.Checked = False    'reset the option because it defaults to true

            ' Prompts for a file and lists its templates; if the prompt returns an empty path,
            ' ExitForm is set and the dialog is not shown.
            Call Me.LoadImportFile(Reset:=False, Census:=True)  'sets up without the button selected


        ElseIf ImportExportReset = EnumTemplateImportExportType.ExportCensus Then
            Me.Text = "Ancestral Sources - Export Census Templates"
            HelpTopic = "65"

            Me.LabDescription.Text = "Choose templates to export:"
            Me.chkFactReset.Text = "Export specified fact recording method (not recommended)"
            Me.chkFactReset.Checked = False
            Me.ToolTip1.SetToolTip(chkFactReset, "If this option is checked then any facts you have specified " &
                vbCrLf & "to be used for particular templates will be exported too.")

            ' Export lists the live CensusSettings rather than a file, and each item starts
            ' checked according to its own Export flag.
            Call Me.DisplayExportList(CensusSettings)   'load up the list
        ElseIf ImportExportReset = EnumTemplateImportExportType.ResetCensus Then
            HelpTopic = "67"
            Me.Text = "Ancestral Sources - Reset Census Templates"

            Me.LabDescription.Text = "Choose templates to reset:"
            Me.chkFactReset.Text = "Replace any currently specified fact recording method"
            Me.ToolTip1.SetToolTip(chkFactReset, "If this option is checked then any existing templates that you have " &
                        vbCrLf & "specified to use a particular fact will be reset to 'default'")

            Me.chkFactReset.Checked = False    'reset the option because it defaults to true

            ' Reset mode loads Settings.xml from the application folder without prompting, so the
            ' user picks which templates to restore from it.
            Call Me.LoadImportFile(Reset:=True, Census:=True)
        ElseIf ImportExportReset = EnumTemplateImportExportType.ImportAutotext Then
            Me.Text = "Ancestral Sources - Import Auto-text Templates"
            HelpTopic = "180"
            Me.LabDescription.Text = "Choose templates to import:"
            Me.chkFactReset.Checked = False    'reset the option because it defaults to true
            Me.chkFactReset.Visible = False

            Call Me.LoadImportFile(Reset:=False, Census:=False)  'sets up without the button selected

        ElseIf ImportExportReset = EnumTemplateImportExportType.ExportAutotext Then
            Me.Text = "Ancestral Sources - Export Auto-text Templates"
            HelpTopic = "180"
            Me.LabDescription.Text = "Choose custom templates to export:"
            Me.chkFactReset.Checked = False
            Me.chkFactReset.Visible = False

            ' Lists only the non-system templates from the live auto-text collection, all
            ' pre-checked.
            Call Me.DisplayExportListAutoText(AutoTextFunctions)   'load up the list

        End If

        ' When ExitForm is set, the dialog is never displayed; this path reaches End Function
        ' without a Return, so the caller receives the default DialogResult value, None.
        If ExitForm = True Then
            Me.Close()
        Else
            Return MyBase.ShowDialog()
        End If

    End Function
    ''' <summary>
    ''' Applies the colour scheme, font and icon before the form is first shown.
    ''' </summary>
    Private Sub frmCensusCreatorImportExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call SetColours()
        Call SetFormFont(Me, ASFont, False)

        Call SetIcon(Me)
    End Sub

    ''' <summary>
    ''' F1 opens the same help topic as the Help button.
    ''' </summary>
    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            Call cmdHelp_Click(sender, Nothing)
        End If

    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        Me.PanMain.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    ''' <summary>
    ''' Adds every census template to the list, checked according to its Export flag. It hides
    ''' chkFactReset when no template uses anything other than the default fact, because there is
    ''' then no recorded fact choice for the option to act on.
    ''' </summary>
    Private Sub DisplayExportList(ByRef CenSettings As clsCensusSettings)

        Dim FactsUsed As Boolean = False

        'load up the list box
        For Each ACensus As clsCensus In CenSettings.items

            ' The clsCensus object itself is the list item, so cmdOK_Click can cast CheckedItems
            ' straight back to clsCensus.
            Me.lstCensus.Items.Add(ACensus, ACensus.Export)

            ' A single template with a non-default fact is enough to keep the option visible.
            If Not ACensus.FactType = clsCensus.EnumCensusFactOption.DefaultFact Then
                FactsUsed = True
            End If

        Next

        If Not FactsUsed Then
            'then there are no facts in use, so hide reset option
            Me.chkFactReset.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Lists only templates whose System flag is false. Each is shown as the entry type name, then
    ''' ': ', then the extended title. All items are added checked, unlike census items, which
    ''' follow their Export flag.
    ''' </summary>
    Private Sub DisplayExportListAutoText(ByRef AutotextSettings As clsAutoText)


        'load up the list box
        For Each ATemplate As clsAutoText.clsAutoTextTemplate In AutotextSettings.AutoTextTemplates
            If Not ATemplate.System Then

                Dim EntryFullName As String = Lanlevo_Sources_Functions.GetEntryTypeName(ATemplate.SourceType) & ": " & ATemplate.ExtendedTitle(False)

                Dim anItem As New clsAutoTextImportExportItem
                anItem.Title = EntryFullName
                anItem.Template = ATemplate

                Me.lstCensus.Items.Add(anItem, True)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Checks every item in the list.
    ''' </summary>
    Private Sub LnkAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkAll.LinkClicked
        'select all the presets

        For i As Integer = 0 To lstCensus.Items.Count - 1
            Call lstCensus.SetItemCheckState(i, CheckState.Checked)
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every item in the list.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        'select NO presets

        For i As Integer = 0 To lstCensus.Items.Count - 1
            lstCensus.SetItemCheckState(i, CheckState.Unchecked)
        Next
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Acts on the checked items according to the stored mode, and each mode's branch returns or
    ''' exits, so only one branch runs. A branch that completes closes the form. The export branches
    ''' exit without closing when nothing is checked, when the save prompt gives no path, or when
    ''' the file cannot be created, which leaves the user in the dialog.
    ''' </summary>
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click

        ' Import and reset share one merge: each checked template is matched in the live
        ' CensusSettings by record type, country and year.
        If Me.ImportExportResetMode = EnumTemplateImportExportType.ImportCensus Or Me.ImportExportResetMode = EnumTemplateImportExportType.ResetCensus Then
            For Each item As clsCensus In lstCensus.CheckedItems


                Dim Existing As clsCensus = CensusSettings.FindCensus(item.RecordType, item.Country, item.Year)

                ' Save is set on every merged item, whether it is new or replaces an existing one.
                item.Save = True
                ' A template with no match is appended to the live list.
                If Existing Is Nothing Then
                    CensusSettings.items.Add(item)

                Else

                    ' Unless the user chose to replace fact methods, the incoming template takes
                    ' the live one's fact type and custom fact, so a fact choice the user made
                    ' survives the import or reset.
                    If Me.chkFactReset.Checked = False Then
                        item.FactType = Existing.FactType
                        item.CustomFact = Existing.CustomFact
                    End If
                    ' Replaces the entry at the existing index, so list order is kept; the
                    ' incoming object itself becomes the live template.
                    CensusSettings.items.Item(CensusSettings.items.IndexOf(Existing)) = item
                End If

            Next

            ' Saves the merged live settings; LoadImportFile passes False in this first argument
            ' to load instead.
            Call CensusSettings.SaveorLoadCensusXML(True, "", False, True)

            Me.Close()
            Return

        End If

        ' Builds a separate settings object holding only the checked templates; apart from the
        ' Save flag set on each exported item, the live list is left unchanged.
        If Me.ImportExportResetMode = EnumTemplateImportExportType.ExportCensus Then

            'create a new census list:
            Dim ExportSettings As New clsCensusSettings(False)

            For Each item As clsCensus In lstCensus.CheckedItems

                item.Save = True

                ExportSettings.items.Add(item)
            Next

            ' An empty selection is reported and the dialog stays open.
            If ExportSettings.items.Count = 0 Then
                ASMessageBox("You have not chosen any templates to export", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If

            ' An empty path from the chooser means nothing is written and the dialog stays open.
            Dim strPath As String = modFileRoutines.ExportTemplatesChoose(True)

            If strPath = "" Then Exit Sub

            If ExportSettings.CreateNewCensusXMLFile(strPath) = False Then
                'error message displayed in above function, so just exit
                Exit Sub
            End If

            ' Here chkFactReset decides whether the templates' fact recording choices go into the
            ' exported file.
            Call ExportSettings.SaveorLoadCensusXML(True, strPath, Me.chkFactReset.Checked, True)

            'finally close this form
            Me.Close()


            Return
        End If


        ' Works in two passes. The first pass settles every duplicate with the user and fills
        ' three parallel lists, ToImport, Replace and Copy, which share an index. The second pass
        ' applies them. Because every duplicate is settled first, a Cancel at any prompt leaves
        ' the live collection untouched.
        If Me.ImportExportResetMode = EnumTemplateImportExportType.ImportAutotext Then
            Dim ExitImport As Boolean = False
            Dim ToImport As New List(Of clsAutoText.clsAutoTextTemplate)
            Dim Replace As New List(Of Boolean) 'lsit of items to replace existing items(if false then import as a copy)
            Dim Copy As New List(Of Boolean) 'lsit of items to copy existing items

            Dim ReplaceAll As Boolean = False
            ' Once set from the prompt's checkbox, ActionAutomatically answers later duplicates
            ' with ReplaceAll without asking again.
            Dim ActionAutomatically As Boolean = False

            'check for any duplicates

            For Each item As clsAutoTextImportExportItem In Me.lstCensus.CheckedItems

                ' A non-Nothing result means the live collection already holds a template with the
                ' same source type, title and RTF.
                Dim existing As clsAutoText.clsAutoTextTemplate = AutoTextFunctions.FindSourceAutoTextTemplate(item.Template.SourceType, item.Template.Title, item.Template.RTF, False, True)

                If existing Is Nothing Then
                    ToImport.Add(item.Template)
                    Replace.Add(False)
                    Copy.Add(False)
                Else
                    ' For example, if the first duplicate is answered with Copy and the box
                    ' ticked, ReplaceAll becomes False, so every later duplicate is queued with
                    ' Replace False and Copy True.
                    If ActionAutomatically = True Then
                        'simply execute the action selected each time based on the variable entry
                        ToImport.Add(item.Template)
                        Replace.Add(ReplaceAll)
                        Copy.Add(Not ReplaceAll)

                    Else
                        'must prompt

                        'must ask as this template already exists!
                        Dim MessageReplace As New frmMessageBoxGeneric

                        Call ChangeStartUpPositionIfNecessary(MessageReplace, Me)

                        MessageReplace.Owner = Me
                        ' The button captions are Replace, Copy and Cancel; below, an OK result is
                        ' handled as replace, a Cancel result as copy, and any other result
                        ' abandons the whole import.
                        MessageReplace.ShowDialog("There is already a custom template for '" & item.Title & "'. Do you want to replace the existing template, import this template as a copy or cancel the import?", "Automatically do this for other duplicates", frmMessageBoxGeneric.EnumMessageBoxTypes.OK_or_Cancel, "Replace", "Copy", "Cancel", False)

                        Dim ReturnResult As frmMessageBoxGeneric.strucMessageBoxGenericResult = MessageReplace.ReturnResult

                        ' The result is read into a local before the message form is disposed.
                        MessageReplace.Dispose()

                        'e.g. message result can be:
                        'Replace, Replace All as a copy, cancel

                        If ReturnResult.ButtonPressed = frmMessageBoxGeneric.EnumMessageBoxGenericResult.OK Then
                            ToImport.Add(item.Template)
                            Replace.Add(True)
                            Copy.Add(False)

                            If ReturnResult.CheckBoxTicked = True Then
                                ReplaceAll = True
                                ActionAutomatically = True
                            End If

                        ElseIf ReturnResult.ButtonPressed = frmMessageBoxGeneric.EnumMessageBoxGenericResult.Cancel Then
                            ToImport.Add(item.Template)
                            Replace.Add(False)
                            Copy.Add(True)

                            If ReturnResult.CheckBoxTicked = True Then
                                ReplaceAll = False
                                ActionAutomatically = True
                            End If

                        Else
                            ' Abandons every checked item, including those already queued.
                            ExitImport = True
                            Exit For
                        End If
                    End If
                End If

            Next

            ' Closes the form without adding or saving anything.
            If ExitImport Then
                Me.Close()
                Exit Sub  'do not import anything
            End If

            'now do the actual import of each checked item

            For i As Integer = 0 To ToImport.Count - 1
                ' ToImport, Replace and Copy share index i, so each flag pair belongs to this
                ' template.
                Dim Template As clsAutoText.clsAutoTextTemplate = ToImport(i)

                ' Replace overwrites the fields of the matched live template in place rather than
                ' adding a new object. The match is looked up again with the same arguments as in
                ' the first pass.
                If Replace(i) = True Then
                    Dim Existing As clsAutoText.clsAutoTextTemplate = AutoTextFunctions.FindSourceAutoTextTemplate(Template.SourceType, Template.Title, Template.RTF, False, True)
                    Existing.Title = Template.Title
                    Existing.Template = Template.Template
                    Existing.SourceType = Template.SourceType
                    Existing.RTF = Template.RTF
                    ' These flags mark the changed live template for the save that follows the
                    ' loop.
                    Existing.Modified = True
                    Existing.Save = True

                ElseIf Copy(i) = True Then
                    'add as a copy. mark title accordingly

                    Dim CopyNo As Integer = 1
                    ' Tries the title 'Copy of T', then 'Copy 2 of T', 'Copy 3 of T' and so on,
                    ' until no live template with the same source type and RTF has that title. For
                    ' example, if 'Copy of T' and 'Copy 2 of T' both exist, the import is titled
                    ' 'Copy 3 of T'.
                    Dim CopyFound As Boolean = False
                    Dim strCopy As String = "Copy of " & Template.Title
                    Do
                        Dim exists As clsAutoText.clsAutoTextTemplate = AutoTextFunctions.FindSourceAutoTextTemplate(Template.SourceType, strCopy, Template.RTF, False, True)
                        If exists Is Nothing Then
                            CopyFound = True
                        Else
                            CopyNo = CopyNo + 1
                            strCopy = "Copy " & CopyNo.ToString & " of " & Template.Title
                        End If

                    Loop Until CopyFound = True

                    'good, this copy not in there. save copy into the auto text
                    Template.Title = strCopy
                    ' The imported object itself is renamed and appended to the live collection.
                    Template.Save = True
                    AutoTextFunctions.AutoTextTemplates.Add(ToImport(i))

                Else

                    ' A non-duplicate is looked up once more with True in the fourth argument; a
                    ' match sets ModifiedSystem on the incoming template before it is added.
                    Dim exists As clsAutoText.clsAutoTextTemplate = AutoTextFunctions.FindSourceAutoTextTemplate(Template.SourceType, Template.Title, Template.RTF, True, True)

                    If Not exists Is Nothing Then
                        'mark the itme to be replaced that you are about to import
                        Template.ModifiedSystem = True

                    End If

                    Template.Save = True
                    AutoTextFunctions.AutoTextTemplates.Add(ToImport(i))

                End If

                ' This clears only the local variable; the template stays in the collection.
                Template = Nothing
            Next

            ' Saves the live auto-text collection once, after all the changes.
            Call AutoTextFunctions.SaveorLoadAutoTextXML(True, False, "", False)

            Me.Close()
            Return

        End If

        ' Follows the same pattern as census export, building a fresh clsAutoText that holds only
        ' the checked templates; there is no fact option here.
        If Me.ImportExportResetMode = EnumTemplateImportExportType.ExportAutotext Then

            'create a new auto-text list:
            Dim ExportSettings As New clsAutoText(False)

            For Each item As clsAutoTextImportExportItem In lstCensus.CheckedItems

                item.Template.Save = True

                ExportSettings.AutoTextTemplates.Add(item.Template)
            Next

            If ExportSettings.AutoTextTemplates.Count = 0 Then
                ASMessageBox("You have not chosen any templates to export", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If

            ' False is passed here and True in the census branch, matching the Census flag that
            ' LoadImportFile passes to the import chooser.
            Dim strPath As String = modFileRoutines.ExportTemplatesChoose(False)

            If strPath = "" Then Exit Sub

            If ExportSettings.CreateNewAutoTextXMLFile(strPath) = False Then
                'error message displayed in above function, so just exit
                Exit Sub
            End If

            Call ExportSettings.SaveorLoadAutoTextXML(True, False, strPath, False)

            'finally close this form
            Me.Close()


            Return
        End If


    End Sub

    ''' <summary>
    ''' Gets a path, either by prompting when importing or by using Settings.xml in the application
    ''' base directory when resetting. It then loads that file into a fresh ImportCensus or
    ''' ImportAutoText and lists its contents. An empty path sets ExitForm and loads nothing.
    ''' </summary>
    Private Sub LoadImportFile(Reset As Boolean, Census As Boolean)

        Dim ImportPath As String
        If Reset = False Then
            ImportPath = modFileRoutines.ImportTemplatesChoose(Census)
        Else
            ' BaseDirectory ends with a directory separator, so plain concatenation gives a full
            ' path.
            ImportPath = System.AppDomain.CurrentDomain.BaseDirectory() & "Settings.xml"
        End If


        If ImportPath = "" Then
            'most likely they clicked cancel
            Me.ExitForm = True
            Exit Sub
        End If

        If Census = True Then

            'load this file into memory
            Me.ImportCensus = New clsCensusSettings(False)
            ' False as the first argument loads the file, the reverse of the calls in cmdOK_Click.
            Call Me.ImportCensus.SaveorLoadCensusXML(False, ImportPath, False, True)

            Call Me.DisplayExportList(ImportCensus)   'load up the list
        Else
            'load this file into memory
            Me.ImportAutoText = New clsAutoText(False)
            Call Me.ImportAutoText.SaveorLoadAutoTextXML(False, False, ImportPath, False)

            Call Me.DisplayExportListAutoText(ImportAutoText)   'load up the list
        End If

    End Sub

    Private Sub LoadImportFileAutotext(reset As Boolean)

        Dim ImportPath As String
        If reset = False Then
            ImportPath = modFileRoutines.ImportTemplatesChoose(True)
        Else
            ImportPath = System.AppDomain.CurrentDomain.BaseDirectory() & "AutoText.xml"
        End If


        If ImportPath = "" Then
            'most likely they clicked cancel
            Me.ExitForm = True
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Opens the help topic chosen for the current mode.
    ''' </summary>
    Private Sub cmdHelp_Click(sender As Object, e As System.EventArgs) Handles cmdHelp.Click
        Call ShowHelp(Me.HelpTopic, HelpNavigator.Topic, False)
    End Sub

    ''' <summary>
    ''' Once the form is visible, it is centred relative to its owner and the mouse is moved to the
    ''' default button when required.
    ''' </summary>
    Private Sub frmCensusCreatorImportExport_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Call MoveFormToCentre(Me, Me.Owner)

        Call MoveMouseOverDefaultButtonIfRequired(Me)

    End Sub

    Private Sub chkFactReset_CheckedChanged(sender As Object, e As EventArgs) Handles chkFactReset.CheckedChanged

    End Sub
End Class
