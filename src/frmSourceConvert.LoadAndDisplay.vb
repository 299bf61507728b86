' Handles the source-conversion form's start-up, and the loading of whichever source the filter
' control selects into the grid, text tabs, image link, repository and template controls. When the
' filter reports a change, FilterUpdated reads the source's text, decides whether it still needs
' converting, and passes it to ProcessSource, which builds the census table, fills the date, place
' and reference boxes, matches individuals and picks an auto-text template. The undo stack is
' emptied at the end of ProcessSource, so each newly loaded source becomes the starting state for
' undo. UndoQueue, RedoQueue, ConvertRTF, NameColumn and UpdatingRTFSource are form-level state
' shared with the other partial files of this class.
Partial Public Class frmSourceConvert
    Inherits System.Windows.Forms.Form

#Region "Undo / Redo"
    'Undo and Redo coding - this keeps a list of all previous states and selection/editing activity AND allows it to be undone

    Private Sub PushGrid()
        ' Saves a snapshot of the grid and the current name column, so a later undo can restore
        ' both.
        UndoQueue.Push(New clsGridSettings(GrdCensus, NameColumn))
        tsbUndo.Enabled = True
        ' Any new edit starts a fresh branch of history, so the redo states no longer apply and
        ' are dropped.
        RedoQueue.Clear()
        tsbRedo.Enabled = False
    End Sub

    Private Sub UndoQueueClear()
        UndoQueue.Clear()
        tsbUndo.Enabled = False
        RedoQueue.Clear()
        tsbRedo.Enabled = False
    End Sub

#End Region 'Undo / Redo

#Region "Load"
    Private Sub frmSourceConvert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hooks this form's DpiChanged event to the handler named by the string argument.
        AddDpiHandler(Me, "frmSourceConvert_DpiChanged", "DpiChanged", Me)

        ' The filter is set to a fixed record type of "01", and the user cannot change it, so only
        ' sources of that type are offered.
        conFilter.ShowAllSourcesOption = False
        conFilter.ShowPlainTextOption = True
        conFilter.chkPlainText.Checked = True
        conFilter.SelectedRecordType = "01"
        conFilter.AllowSourceTypeChange = False

        SetColours()

        ' All sub-controls are first made visible and recorded, then hidden again, before the
        ' font, icon and saved size are applied.
        SetAllSubControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)

        Opt.LoadFormSize(Me, True)

        ' Runs the layout code directly, with no sender or arguments, so the controls fit the size
        ' restored by LoadFormSize.
        Me.frmSourceConvert_Resize(Nothing, Nothing)

        lnkSourceTemplate.Enabled = False

        ' Name-column linking depends on the RTFLinkIndividuals option, so its menu item is
        ' switched off when that option is off.
        If Opt.GetBooleanValue("RTFLinkIndividuals", "00") = False Then
            menNameColumn.Enabled = False
        End If


    End Sub

    Private Sub ClearEntry()
        GrdCensus.Rows.Clear()
        txtAfterGrid.Text = ""
        txtPreGrid.Text = ""
        txtOther.Text = ""
        conPlaceAddress.TxtPlace.Text = ""
        conPlaceAddress.CombAddresses.Items.Clear()
        conPlaceAddress.CombAddresses.Text = ""
        lnkImages.Text = ""
        txtDate.Text = ""
        txtOriginal.Text = ""
        conRTF.TextRTF = ""
        txtRefID.Text = ""
        chkAuto.Checked = True
        ' The template's actual data is reset before the reference is dropped, so nothing entered
        ' for this source stays on the shared template object.
        If SourceTemplateToAdd IsNot Nothing Then
            SourceTemplateToAdd.ResetActualData()
            SourceTemplateToAdd = Nothing
        End If
        RepositoryToAdd.Clear()
        FitClicked = False
    End Sub
#End Region 'Load

#Region "Colour"
    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        conFilter.BackColor = ColourSchemeCurrent.ColourPanel
        spltBottom.BackColor = ColourSchemeCurrent.ColourForm
        spltBottom.Panel1.BackColor = ColourSchemeCurrent.ColourPanel
        spltBottom.Panel2.BackColor = ColourSchemeCurrent.ColourPanel
        GrdCensus.BackgroundColor = ColourSchemeCurrent.ColourSubPanel
        panDatePlaceAddress.BackColor = ColourSchemeCurrent.ColourPanel
        TabSourceText.TabPages(0).BackColor = ColourSchemeCurrent.ColourPanel
        TabSourceText.TabPages(1).BackColor = ColourSchemeCurrent.ColourPanel
        panSave.BackColor = ColourSchemeCurrent.ColourPanel
        ' The tool strip text stays black whatever colour scheme is current.
        ToolStrip1.ForeColor = Color.Black
    End Sub
#End Region 'Colour

    Private Sub ResetDisplay()
        chkAuto.Checked = True
    End Sub

#Region "Filter"
    Private Sub FilterUpdated() Handles conFilter.Updated
        Dim SourceID As Long = conFilter.SelectedSourceID

        ' A SourceID of -1 means no source is selected, and the form is cleared instead.
        If SourceID > -1 Then
            Dim SourceText As String = ""
            Dim NoteText As String = "", TextIsRTF As Boolean = False
            Dim RefnIsNum As Boolean = False
            GL.GetSourceTextAndNote(SourceID, SourceText, NoteText, TextIsRTF, RefnIsNum)
            ' A rich-text source is turned back into plain text, so it can be converted again,
            ' only when the RTFLinkIndividuals option is on, plain text is unchecked, hyperlinks
            ' are checked and the source has no hyperlinked individuals yet.
            If Opt.GetBooleanValue("RTFLinkIndividuals", "00") And conFilter.chkPlainText.Checked = False And conFilter.chkHyperlinks.Checked = True And TextIsRTF = True And GL.SourceTextContainsHyperLinkedIndividuals(SourceID) = False Then
                TextIsRTF = False
                SourceText = ConvertRichTextToPlainText(SourceText)
                TabOriginal.Text = "Original Source Text (Converted from Rich)"
            Else
                TabOriginal.Text = "Original Source Text"
            End If
            ' Plain-text sources need conversion; rich-text sources are shown as they are.
            ConvertRTF = Not TextIsRTF

            ' Images and repository are loaded before ProcessSource, so their controls are already
            ' filled when the table and templates are built.
            GetSourceImages(SourceID)
            GetSourceRepository(SourceID)

            ProcessSource(SourceText)

            ' An image window that is already open is reloaded, so it shows the images of the new
            ' source.
            If IsNothing(ImageForm) = False Then
                If ImageForm.IsDisposed = False Then
                    ImageForm.Reload()
                End If
            End If

            DisplayHideSourceTemplateLink(SourceID)

            spltBottom.Panel1.Enabled = True
            PanSaveOptionsEnableDisable(True)
            spltBottom.Panel2.Enabled = True
            If conFilter.ExpandedView = True Then
                conFilter.ExpandedView = False
            End If
            TabSourceText.SelectedTab = TabRTF
            ASLog.Clear()
            ' A source that is already rich text gets the fit step at once.
            If ConvertRTF = False Then
                cmdFit_Click(Nothing, Nothing)
            End If
        Else
            ClearEntry()
            PanSaveOptionsEnableDisable(False)
            lnkSourceTemplate.Visible = False
            lnkSourceTemplate.Enabled = False
            ConvertRTF = False
        End If

        ' The confirm button and auto-next option appear only when there is something to do: a
        ' template link to offer or text to convert.
        If lnkSourceTemplate.Visible Or ConvertRTF = True Then
            lblNoWorkToDo.Visible = False
            cmdConfirm.Visible = True
            chkAutoNextSource.Visible = True
        Else
            lblNoWorkToDo.Visible = True
            cmdConfirm.Visible = False
            chkAutoNextSource.Visible = False
        End If
        Me.frmSourceConvert_Resize(Nothing, Nothing)


    End Sub

    Private Function ConvertRichTextToPlainText(ByVal RichText As String) As String
        ' Characters are kept only between a ">" and the next "<". A character after a backslash
        ' is kept even inside a tag. For example "<b>Hi</b> x" yields "Hi x".
        Dim PlainText As Object = ""
        Dim PreviousCharacter As Boolean = False
        Dim OutsideTags As Boolean = True
        ' The index of the first "<table" tag, or -1 if there is none. When the loop reaches it,
        ' all text gathered before the table is thrown away.
        Dim TablePos As Integer = RichText.IndexOf("<table")
        For i As Integer = 0 To RichText.Length - 1
            Dim NextLetter As Char = RichText.Substring(i, 1)
            If NextLetter = "\" Then
                PreviousCharacter = True
            Else

                If PreviousCharacter = True Then
                    'ignore double \
                    PlainText &= NextLetter
                    PreviousCharacter = False
                Else
                    If NextLetter = "<" Then
                        OutsideTags = True
                        If i = TablePos Then
                            PlainText = ""
                            'Do Not NEED TO BE WARNED IF NOT ALL OF THE FRONT OF DOCUMENT IS PLAINTEXT
                        End If
                    Else
                        If NextLetter = ">" Then
                            OutsideTags = False
                        Else
                            If OutsideTags = False Then
                                PlainText &= NextLetter
                            End If
                        End If
                    End If

                End If
            End If
        Next
        ' Spaces next to "|" separators are removed, so "a | b" becomes "a|b".
        PlainText = PlainText.Replace("| ", "|").Replace(" |", "|")
        Return PlainText
    End Function


    Private Sub DisplayHideSourceTemplateLink(ByVal SourceID As Long)
        ' Templating is offered only when the TemplatedSources option is on and GL.VersionFHMajor
        ' is at least 7.
        If Opt.GetBooleanValue("TemplatedSources", "00") = True And GL.VersionFHMajor >= 7 Then
            Dim ShortTitle As String = "", Refn As String = ""
            Dim AlreadyUsed As Boolean = False
            Dim TextIsRTF As Boolean = False, RefnIsNum As Boolean = False
            Dim IsTemplated As Boolean = False
            Dim CitationType As String = ""
            GL.GetSourceTitleAndType(SourceID, ShortTitle, Refn, CitationType, AlreadyUsed, TextIsRTF, RefnIsNum, IsTemplated, False)
            If IsTemplated = True Then
                lnkSourceTemplate.Visible = False
                lblSourceTemplate.Text = "Already a templated source"
                lnkSourceTemplate.Enabled = False
            Else
                lnkSourceTemplate.Visible = True
                lblSourceTemplate.Text = "Source Template: "
                lnkSourceTemplate.Enabled = True
            End If
        Else
            lnkSourceTemplate.Visible = False
            lnkSourceTemplate.Enabled = False
            lblSourceTemplate.Text = "You do not use templated sources"
        End If
    End Sub

    Private Sub GetSourceImages(ByVal SourceID As Long)
        ASImages.GetImagesFromSource(SourceID)

        If ASImages.ImageCount > 0 Then
            ' Pluralises the label, for example "1 image" or "3 images".
            lnkImages.Text = ASImages.ImageCount.ToString & " image" & IIf(ASImages.ImageCount > 1, "s", "")
            ImageFormSelectionType = 1
            lnkImages.Enabled = True
        Else
            lnkImages.Text = "No Images"
            lnkImages.Enabled = False
            ' With no images, an open image window is closed rather than left showing the previous
            ' source.
            If IsNothing(ImageForm) = False AndAlso ImageForm.IsDisposed = False Then
                ImageForm.Close()
            End If
        End If
    End Sub

    Private Sub GetSourceRepository(ByVal SourceID As Long)
        RepositoryToAdd.Clear()
        Dim Count As Integer, Titles As String = ""
        Dim RepositoryID As Long
        GL.GetSourceRepositoryCountAndTitles(SourceID, Count, Titles, RepositoryID)
        ' An ID of -1 means the source has no repository, so HasExistingRepository stays as Clear
        ' left it.
        If RepositoryID <> -1 Then
            RepositoryToAdd.HasExistingRepository = True
            RepositoryToAdd.RepositoryID = RepositoryID
        End If
    End Sub


    Private Sub ProcessSource(ByVal SourceText As String)
        ' The flag stays set for the whole rebuild and is cleared near the end, so controls
        ' changed here can tell the edits came from code.
        UpdatingRTFSource = True
        RTFTextManuallyEdited = False
        If ConvertRTF = True Then
            ' Converted sources show the original text in a tab, which is put back at the front if
            ' it was removed earlier.
            If TabSourceText.TabPages.Contains(TabOriginal) = False Then
                TabSourceText.TabPages.Insert(0, TabOriginal)
            End If
            chkAuto.Checked = True
            txtOriginal.Text = SourceText

        Else
            UpdatingRTFSource = True
            TabSourceText.TabPages.Remove(TabOriginal)
            TabSourceText.SelectedTab = TabRTF
            conRTF.TextPlain = SourceText
        End If

        ConvertCensusSourceToTable(SourceText, ConvertRTF)
        ' The name column is reset after the table is rebuilt. SetNameColumn later sets it again,
        ' after individuals are matched and templates listed.
        NameColumn = -1

        Dim SourceTypeAndDate As clsGEDCOMTree.Factstruc = conFilter.GetKeyEventData
        conPlaceAddress.TxtPlace.Text = SourceTypeAndDate.Place
        conPlaceAddress.CombAddresses.Text = SourceTypeAndDate.Address
        txtDate.Text = SourceTypeAndDate.FactDate
        txtRefID.Text = conFilter.FindReferenceID

        DisplayCensusIndividuals()
        DisplayCensusListAndPredict()
        MatchIndividuals()
        DisplayAutoTextTemplates()
        ' A stored default template is looked for only when DisplayAutoTextTemplates has not
        ' already selected one, which it does when exactly one is listed. The stored name is
        ' compared with each item's ToString.
        If ddlAutoTemplate.SelectedItem Is Nothing Then
            Dim DefaultTemplateName As String = Opt.GetStringValue("SourceConvertAutoTemplate", CurrentEntryType)
            If DefaultTemplateName <> "" And ddlAutoTemplate.Items.Count > 0 Then
                For Each Template As clsAutoText.clsAutoTextTemplate In ddlAutoTemplate.Items
                    If Template.ToString = DefaultTemplateName Then
                        ddlAutoTemplate.SelectedItem = Template
                        Exit For
                    End If
                Next
            End If
        End If
        SetNameColumn()
        ' The before/after panel is hidden when both texts around the grid are blank or only
        ' whitespace.
        If txtPreGrid.Text.Trim = "" And txtAfterGrid.Text.Trim = "" Then
            panBeforeAfter.Visible = False
        Else
            panBeforeAfter.Visible = True
        End If
        Me.frmSourceConvert_Resize(Nothing, Nothing)
        FitPerform()
        UpdatingRTFSource = False

        ' Clearing undo after loading means undo cannot step back into the previous source.
        UndoQueueClear()
        DisplaySourceText()
    End Sub


    Private Sub DisplayAutoTextTemplates()
        ' For entry type "10", or in the designer, the list is not rebuilt, and whatever items it
        ' already holds remain.
        If CurrentEntryType <> "10" And Me.DesignMode = False Then
            ddlAutoTemplate.Items.Clear()
            For Each Template As clsAutoText.clsAutoTextTemplate In AutoTextFunctions.AutoTextTemplates
                If Template.SourceType = conFilter.SelectedRecordType And Template.RTF = True Then
                    Dim Show As Boolean = False
                    ' A system template is left out when a modified version of it exists, so only
                    ' one of the pair is listed.
                    If Template.System = True Then
                        If AutoTextFunctions.ModifiedSystemVersionExists(Template) = True Then
                            Show = False
                        Else
                            Show = True
                        End If
                    Else
                        Show = True
                    End If
                    If Show = True Then
                        ddlAutoTemplate.Items.Add(Template)
                    End If
                End If
            Next
        End If
        If ddlAutoTemplate.Items.Count = 1 Then
            ddlAutoTemplate.SelectedIndex = 0
        End If
    End Sub

#End Region 'Filter


#Region "Utility Policies"
    Public Function GetKeyIndividual() As Long
        Dim KeyIndi As Long
        For i As Integer = 0 To GrdCensus.Rows.Count - 1
            ' The key individual is taken from the first row whose header is not highlighted. If
            ' that row's Tag is missing or not numeric, -1 is returned. If every row is
            ' highlighted, or the grid is empty, KeyIndi keeps its default of 0.
            If GrdCensus.Rows.Item(i).HeaderCell.Style.BackColor <> HighlightCellBackColor Then
                If GrdCensus.Rows.Item(i).Tag Is Nothing OrElse IsNumeric(GrdCensus.Rows.Item(i).Tag) = False Then
                    KeyIndi = -1
                Else
                    KeyIndi = GrdCensus.Rows.Item(i).Tag
                End If
                Exit For
            End If
        Next
        Return KeyIndi
    End Function
#End Region 'Utility Policies

End Class
