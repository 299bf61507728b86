' Shared helpers for the main data-entry window and its dialogs: font enumeration, recursive
' colour and font theming of control trees, source-title generation and saving, reshaping of name
' and place-address text, selection of individuals and parents for vital-record entries,
' repository display, and DPI-aware placement and scaling of forms. Most routines act directly on
' frmMain and on global state such as ColourSchemeCurrent, Opt, GL, NewRecordsToAdd,
' RepositoryToAdd and CurrentEntryType, so they assume the main form and the options are already
' loaded. Several helpers come as before/after pairs that share a module field and must bracket a
' modal dialog in that order: the image-viewer on-top check, the image-viewer visibility check,
' the visible-and-record pair, and the move-to/move-from primary monitor pair. Entry types are
' two-character codes whose meaning GetEntryTypeName gives, for example "01" census, "03" marriage
' and "10" image link, and many branches switch on them.
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices

Public Module Lanlevo_Sources_Functions
    
    ''' <summary>
    ''' Window message that switches repainting of a window on (wParam nonzero) or off (wParam
    ''' zero); it is sent only through SetFormRedraw.
    ''' </summary>
    Friend Const WM_SETREDRAW As Integer = &HB
    
    <DllImport("user32.dll")>
    Friend Function SendMessage(hWnd As IntPtr, msg As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Reports the machine type the process runs as and the machine type of the hardware; only
    ''' GetArmIntelVersion uses it.
    ''' </summary>
    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Function IsWow64Process2(ByVal hProcess As IntPtr, ByRef processMachine As UInt16, ByRef nativeMachine As UInt16) As Boolean
    End Function

    ''' <summary>
    ''' Suspends or resumes painting of the whole form with one message, so the many property
    ''' changes made by SetFormFont paint once at the end. The handle check matters because reading
    ''' Handle on a form without one forces its window to be created; a form not yet shown is simply
    ''' left alone, and nothing is lost since it will paint fresh when shown.
    ''' </summary>
    Private Sub SetFormRedraw(ByVal form As Form, ByVal enabled As Boolean)
        If form.IsHandleCreated Then
            SendMessage(form.Handle, WM_SETREDRAW, If(enabled, New IntPtr(1), IntPtr.Zero), IntPtr.Zero)
        End If
    End Sub
    
    'Fonts
    
    Public FontHashTable As New Hashtable
    ''' <summary>
    ''' Both tables are keyed by the lower-cased face name and are filled together by
    ''' EnumFontFamExProc, so a key in one is always in the other. Hashtable string keys compare
    ''' case-sensitively, so any lookup must lower-case the face name the same way.
    ''' </summary>
    Public FontCharSetTable As New Hashtable
    
    ''' <summary>
    ''' Fills FontHashTable and FontCharSetTable from GDI font enumeration on a screen device
    ''' context (FromHwnd with a zero handle). The tables are never cleared here, so a second call
    ''' only skips names already present. The Finally block releases the device context before
    ''' disposing the Graphics object, because a Graphics with an outstanding GetHdc cannot be used
    ''' or cleanly disposed.
    ''' </summary>
    Public Sub LoadFonts()
        ' Declare variable for Graphics object.
        Dim ASGraphics As System.Drawing.Graphics
        ' Get device context.
        ASGraphics = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
        Dim hdc As IntPtr = ASGraphics.GetHdc()
        Try
            ' The LOGFONT is held in an Object variable, so the later lfCharSet assignment goes
            ' through late binding; this relies on Option Strict being off.
            Dim lf As Object = New ModFontInformation.NativeMethods.LOGFONT
            ' The first pass enumerates with a zeroed LOGFONT; the second pass, with the character
            ' set field changed to 2, reports families the first pass may not, and
            ' EnumFontFamExProc skips any name already recorded.
            ModFontInformation.NativeMethods.EnumFontFamiliesEx(hdc, lf, AddressOf EnumFontFamExProc, IntPtr.Zero, 0)
            lf.lfCharSet = 2
            ModFontInformation.NativeMethods.EnumFontFamiliesEx(hdc, lf, AddressOf EnumFontFamExProc, IntPtr.Zero, 0)
        Finally
            ' Release device context.
            ASGraphics.ReleaseHdc()
            ASGraphics.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Enumeration callback run once per reported font. The first face name seen wins; later
    ''' reports of the same name, including those from the second pass in LoadFonts, are ignored.
    ''' The stored family value is the high four bits of lfPitchAndFamily, for example a raw value
    ''' of &amp;H22 gives 2, and the character set comes from the text metrics. Returning 1 asks GDI
    ''' to continue; returning 0 would end the enumeration after the first font.
    ''' </summary>
    Private Function EnumFontFamExProc(ByRef lpelf As ModFontInformation.NativeMethods.ENUMLOGFONT, ByRef lpntm As ModFontInformation.NativeMethods.NEWTEXTMETRIC, ByVal FontType As UInt32, ByVal lParam As IntPtr) As Integer
        If Not FontHashTable.ContainsKey(CStr(lpelf.elfLogFont.lfFaceName.ToLower)) Then
            FontHashTable.Add(CStr(lpelf.elfLogFont.lfFaceName.ToLower), CByte(lpelf.elfLogFont.lfPitchAndFamily >> &H4))
            FontCharSetTable.Add(CStr(lpelf.elfLogFont.lfFaceName.ToLower), lpntm.tmCharSet)
        End If
        Return 1
    End Function
    
    ''' <summary>
    ''' Repaints the main form's fixed areas from ColourSchemeCurrent in three tiers: ColourForm for
    ''' outer frames, splitter bodies and tab pages, ColourPanel for the panels inside them, and
    ''' ColourSubPanel for nested information panels. Custom composite controls colour themselves
    ''' through their own SetColours or LoadColours, so only their outer BackColor, if anything, is
    ''' set here. ColourSchemeCurrent must be assigned before this runs.
    ''' </summary>
    Public Sub LoadColoursMainForm()
        With frmMain
            .MenuStripTop.BackColor = ColourSchemeCurrent.ColourPanel
            .MenuStripTop.ForeColor = ColourSchemeCurrent.ColourText
            .tstMainToolbar.BackColor = ColourSchemeCurrent.ColourPanel
            .ToolStripContainer1.TopToolStripPanel.BackColor = ColourSchemeCurrent.ColourForm
            .StatMain.BackColor = ColourSchemeCurrent.ColourForm
            .StatMain.ForeColor = ColourSchemeCurrent.ColourText
            
            ' The loop variable is typed ToolStripMenuItem, so the top menu must hold only menu
            ' items; any other item kind there would raise InvalidCastException.
            For Each menitem As ToolStripMenuItem In .MenuStripTop.Items
                menitem.ForeColor = ColourSchemeCurrent.ColourText
                menitem.BackColor = ColourSchemeCurrent.ColourPanel
            Next
            ' Only separators in the toolbar are recoloured here, taking the form colour so they
            ' blend with the container behind the toolbar; other toolbar items get their text
            ' colour from SetFontOnAllSubControls.
            For Each item As ToolStripItem In .tstMainToolbar.Items
                If TypeOf item Is ToolStripSeparator Then
                    DirectCast(item, ToolStripSeparator).BackColor = ColourSchemeCurrent.ColourForm
                End If
            Next
            .SpltMain.Panel1.BackColor = ColourSchemeCurrent.ColourForm
            .SpltMain.Panel2.BackColor = ColourSchemeCurrent.ColourForm
            .SpltMain.BackColor = ColourSchemeCurrent.ColourForm
            .SplitIndividual.Panel1.BackColor = ColourSchemeCurrent.ColourPanel
            .SplitIndividual.Panel2.BackColor = ColourSchemeCurrent.ColourPanel
            .SplitIndividual.BackColor = ColourSchemeCurrent.ColourForm
            .SpltFamily.Panel1.BackColor = ColourSchemeCurrent.ColourPanel
            .SpltFamily.Panel2.BackColor = ColourSchemeCurrent.ColourPanel
            .SpltFamily.BackColor = ColourSchemeCurrent.ColourForm
            .PanChildren.BackColor = ColourSchemeCurrent.ColourSubPanel
            .PanParents.BackColor = ColourSchemeCurrent.ColourSubPanel
            .PanSiblings.BackColor = ColourSchemeCurrent.ColourSubPanel
            .PanSpouses.BackColor = ColourSchemeCurrent.ColourSubPanel
            ' The census grid background is set here, while ReShadeAllCensusColumns below is
            ' called in the same pass so the grid columns follow the same scheme.
            .GrdCensus.BackgroundColor = ColourSchemeCurrent.ColourPanel
            .PanImages.BackColor = ColourSchemeCurrent.ColourPanel
            .PanCensusBMD.BackColor = ColourSchemeCurrent.ColourSubPanel
            .ConPlaceAddress.BackColor = ColourSchemeCurrent.ColourPanel
            .ConPlaceAddress.SetColours()
            .PanCensusDate.BackColor = ColourSchemeCurrent.ColourPanel
            .ConRefIDOther.BackColor = ColourSchemeCurrent.ColourPanel
            .PanSource.BackColor = ColourSchemeCurrent.ColourPanel
            .ConMinister.BackColor = ColourSchemeCurrent.ColourPanel
            .ConLinkedIndividuals.BackColor = ColourSchemeCurrent.ColourPanel
            .SpltSourceTextNote.Panel1.BackColor = ColourSchemeCurrent.ColourPanel
            .SpltSourceTextNote.Panel2.BackColor = ColourSchemeCurrent.ColourPanel
            .SpltSourceTextNote.BackColor = ColourSchemeCurrent.ColourForm
            .SpltIndividuals.Panel1.BackColor = ColourSchemeCurrent.ColourPanel
            .SpltIndividuals.Panel2.BackColor = ColourSchemeCurrent.ColourPanel
            .SpltIndividuals.BackColor = ColourSchemeCurrent.ColourForm
            .SpltMainLeft.BackColor = ColourSchemeCurrent.ColourForm
            .tsbSep1.ForeColor = ColourSchemeCurrent.ColourForm
            .tsbSep2.ForeColor = ColourSchemeCurrent.ColourForm
            .tsbSep3.ForeColor = ColourSchemeCurrent.ColourForm
            .tsbSep4.ForeColor = ColourSchemeCurrent.ColourForm
            .LabRepository.BackColor = ColourSchemeCurrent.ColourPanel
            ReShadeAllCensusColumns()
            .PanEditMain.BackColor = ColourSchemeCurrent.ColourForm
            .PanEditSource.BackColor = ColourSchemeCurrent.ColourPanel
            .PanEditFactsList.BackColor = ColourSchemeCurrent.ColourPanel
            .PanEditFilter.BackColor = ColourSchemeCurrent.ColourPanel
            .LabEditFilter.BackColor = ColourSchemeCurrent.ColourSubPanel
            .PanBMDMain.BackColor = ColourSchemeCurrent.ColourForm
            ' Every tab page present now takes the form colour; a page added later keeps its own
            ' colour until this runs again.
            For Each tp As TabPage In .TabMainDetails.TabPages
                tp.BackColor = ColourSchemeCurrent.ColourForm
            Next
            .ConEventDate.BackColor = ColourSchemeCurrent.ColourPanel
            .ConIndividualNameID.SetColours()
            .ConFatherNameID.SetColours()
            .ConMotherNameID.SetColours()
            .ConIndividualAgeBirthDay.BackColor = ColourSchemeCurrent.ColourPanel
            .ConFatherOccupation.SetColours()
            .ConMotherOccupation.SetColours()
            .ConIndividualResidence.BackColor = ColourSchemeCurrent.ColourPanel
            .ConFatherResidence.BackColor = ColourSchemeCurrent.ColourPanel
            .ConMotherResidence.BackColor = ColourSchemeCurrent.ColourPanel
            .ConIndividualBirthPlace.BackColor = ColourSchemeCurrent.ColourPanel
            .ConLinkedIndividuals.BackColor = ColourSchemeCurrent.ColourPanel
            .ConLinkedIndividuals.PanAssocInfo.BackColor = ColourSchemeCurrent.ColourSubPanel
            .ConSpouseNameID.SetColours()
            .ConSpouseFatherNameID.SetColours()
            .ConSpouseMotherNameID.SetColours()
            .ConSpouseAgeBirthDay.BackColor = ColourSchemeCurrent.ColourPanel
            .ConSpouseFatherOccupation.SetColours()
            .ConSpouseMotherOccupation.SetColours()
            .ConSpouseResidence.BackColor = ColourSchemeCurrent.ColourPanel
            .ConIndividualOccupation.SetColours()
            .ConSpouseOccupation.SetColours()
            .ConIndividualMarriageStatus.BackColor = ColourSchemeCurrent.ColourPanel
            .ConSpouseMarriageStatus.BackColor = ColourSchemeCurrent.ColourPanel
            .ConSpouseBirthPlace.BackColor = ColourSchemeCurrent.ColourPanel
            .ConMarriageType.BackColor = ColourSchemeCurrent.ColourPanel
            .ConRegistrationOrDeathDate.BackColor = ColourSchemeCurrent.ColourPanel
            .ConBurialCremation.BackColor = ColourSchemeCurrent.ColourPanel
            .ConIndividualDeathPlace.BackColor = ColourSchemeCurrent.ColourPanel
            .ConCauseofDeath.BackColor = ColourSchemeCurrent.ColourPanel
            .ConInformant.LoadColours()
            .conFatherBirthPlace.BackColor = ColourSchemeCurrent.ColourPanel
            .ConMotherBirthPlace.BackColor = ColourSchemeCurrent.ColourPanel
            .conSpouseFatherBirthPlace.BackColor = ColourSchemeCurrent.ColourPanel
            .conSpouseMotherBirthPlace.BackColor = ColourSchemeCurrent.ColourPanel
            .conFatherAgeBirthDay.BackColor = ColourSchemeCurrent.ColourPanel
            .ConMotherAgeBirthDay.BackColor = ColourSchemeCurrent.ColourPanel
            .ConSpouseFatherAgeBirthDay.BackColor = ColourSchemeCurrent.ColourPanel
            .ConSpouseMotherAgeBirthDay.BackColor = ColourSchemeCurrent.ColourPanel
            .conBirthRegistrationPerson.BackColor = ColourSchemeCurrent.ColourPanel
            .conMarriageDate.BackColor = ColourSchemeCurrent.ColourPanel
            .conMarriagePlace.BackColor = ColourSchemeCurrent.ColourPanel
            .conTreeView.SetColours()
            .conProbateMI.LoadColours()
        End With
        
    End Sub
    
    'Math functions
    Public Function MinValue(x As Integer, y As Integer) As Integer
        ' Returns the smaller of the two; on a tie y is returned, which equals x anyway. MaxValue
        ' below mirrors it.
        If x < y Then
            Return x
        Else
            Return y
        End If
    End Function
    
    Public Function MaxValue(x As Integer, y As Integer) As Integer
        If x > y Then
            Return x
        Else
            Return y
        End If
    End Function
    
    ' Handle Titles
    Public Sub UpdateSourceTitle(ByVal CurrentEntryType As String, ByRef PreviousLongTitle As String, ByRef TitleLongWarning As Boolean, ByRef PreviousShortTitle As String, ByRef TitleShortWarning As Boolean)
        ' Regenerates the long title, and the short title when enabled, from the entry type's
        ' templates and writes them to the main form unless that would overwrite a hand edit.
        ' PreviousLongTitle and PreviousShortTitle are the caller's record of what this routine
        ' last wrote; a mismatch with frmMain's current titles means the user has typed over it.
        ' The warning flags decide whether such an edit is questioned or kept silently, and
        ' answering No clears them, so the caller's flags carry that choice into later calls.
        Dim NewTitle As String = ""
        Dim NewShortTitle As String = ""
        If CurrentEntryType = "10" Then Exit Sub ' For image sources, the title is set by the image title and cannot be set as a template
        Dim Template As String
        Dim ShortTitleTemplate As String = ""
        Dim result As DialogResult
        Dim ShortTitle As Boolean = Opt.GetBooleanValue("ShortTitle", CurrentEntryType)
        ' The method option picks between the two template sets. The short template is read only
        ' when short titles are enabled for this type; otherwise it stays empty and so does
        ' NewShortTitle.
        If Opt.GetIntegerValue("Method", CurrentEntryType) = ESourceTitleMethod.eMethodTemplate Then
            Template = Opt.GetStringValue("Method1TitleTemplate", CurrentEntryType)
            If ShortTitle Then ShortTitleTemplate = Opt.GetStringValue("Method1ShortTitleTemplate", CurrentEntryType)
        Else
            Template = Opt.GetStringValue("Method2TitleTemplate", CurrentEntryType)
            If ShortTitle Then ShortTitleTemplate = Opt.GetStringValue("Method2ShortTitleTemplate", CurrentEntryType)
        End If
        Dim ErrorCode As Boolean = False
        Dim TitleChanged As Boolean = False
        ' When this option is 2, templated sources are on and the host's major version is at least
        ' 7, a fixed notice text stands in for the title. ErrorCode marks this case so the title
        ' box is locked below, and TitleLongWarning is cleared. The non-short-circuit And means
        ' every option in the condition is read even when the first test already fails.
        If Opt.GetIntegerValue("TemplatedSourcesTitleOption") = 2 And CurrentEntryType <> "10" And
                Opt.GetBooleanValue("TemplatedSources") And
                GL.VersionFHMajor >= 7 Then
            NewTitle = "The source title will be generated later by Family Historian"
            TitleLongWarning = False
            ErrorCode = True
        Else
            NewTitle = AutoTextFunctions.ParseTitle(CurrentEntryType, Template, False)
        End If
        If ShortTitle Then
            NewShortTitle = AutoTextFunctions.ParseTitle(CurrentEntryType, ShortTitleTemplate, False)
        End If
        ' The title counts as hand-edited when the form's long title differs from the one last
        ' written, or, with short titles on, the short one does. For example, previous "Census
        ' 1881" and current "Census 1881 Leeds" sets TitleChanged; previous and current both
        ' "Census 1881" leaves it False.
        If PreviousLongTitle <> frmMain.CurrentLongTitle Then
            TitleChanged = True
        ElseIf ShortTitle And PreviousShortTitle <> frmMain.CurrentShortTitle Then
            TitleChanged = True
        End If
        ' Decision: an untouched title, or a hand edit that already equals the new text, goes
        ' straight to Yes and is rewritten. A hand edit that differs is questioned only if a
        ' warning flag is set and the template method is in use; otherwise it is kept (No).
        If TitleChanged And (NewTitle <> frmMain.CurrentLongTitle Or (ShortTitle And NewShortTitle <> frmMain.CurrentShortTitle)) Then   ' Only amend if categories have changed
            If (TitleLongWarning Or TitleShortWarning) AndAlso Opt.GetIntegerValue("Method", CurrentEntryType) = ESourceTitleMethod.eMethodTemplate Then
                result = ASMessageBox("Making this edit will cause the Title to automatically change, losing your manual edits. Click No if you don't want the title to be automatically changed", "Ancestral Sources", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, Nothing)
                ' Answering No clears both warning flags, so later calls fall into the Else branch
                ' and keep the manual title without asking again; answering Yes keeps the flags
                ' set.
                If result = DialogResult.No Then
                    TitleShortWarning = False
                    TitleLongWarning = False
                End If
            Else
                result = DialogResult.No ' Won't obey template if data already entered and user has chosen not to have title amended, or is a template-created source.
            End If
        Else: result = DialogResult.Yes
        End If
        ' Applies the new titles both to the form and to the caller's Previous values, so the next
        ' call sees them as untouched generated titles.
        If result = DialogResult.Yes Then
            frmMain.CurrentLongTitle = NewTitle
            
            PreviousLongTitle = NewTitle
            If ShortTitle Then
                frmMain.CurrentShortTitle = NewShortTitle
                PreviousShortTitle = NewShortTitle
            End If
            ' ReadOnly is reset first so leaving the notice case makes the box editable again; it
            ' is locked only when the notice is shown and the long title is displayed.
            frmMain.TxtTitle.ReadOnly = False
            If frmMain.TitleLong Then
                If ErrorCode Then frmMain.TxtTitle.ReadOnly = True
                frmMain.TxtTitle.Text = NewTitle
            Else
                frmMain.TxtTitle.Text = NewShortTitle
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Builds an image title from the ImageTemplate option. For image-link entries ("10") the
    ''' option is read under the underlying source type from SourceEditInformation, since an image
    ''' link has no template of its own. {IMAGEINFO} is substituted before ParseTitle runs, so the
    ''' image text takes part in parsing like any other template text, and trailing whitespace left
    ''' by empty template parts is trimmed.
    ''' </summary>
    Public Function GetImageTitleFromTemplate(ByVal CurrentEntryType As String, ByVal ImageInfo As String) As String
        Dim Template As String
        If CurrentEntryType = "10" Then
            Template = Opt.GetStringValue("ImageTemplate", SourceEditInformation.SourceType)
        Else
            Template = Opt.GetStringValue("ImageTemplate", CurrentEntryType)
        End If
        Template = Template.Replace("{IMAGEINFO}", ImageInfo)
        Return CStr(AutoTextFunctions.ParseTitle(CurrentEntryType, Template, False)).TrimEnd
    End Function
    
    ''' <summary>
    ''' Returns the current source's visible title: the text of the source drop-down for image-link
    ''' entries, otherwise the title box text. No template is applied.
    ''' </summary>
    Public Function GetImageTitleFromSourceTitle(ByVal CurrentEntryType As String) As String
        Dim NewNode As String = ""
        If CurrentEntryType = "10" Then
            NewNode = frmMain.ddlEditSourceList.Text
        Else
            NewNode = frmMain.TxtTitle.Text
        End If
        Return NewNode
    End Function
    
    ''' <summary>
    ''' Returns the address up to, but not including, the first comma; only when there is no comma
    ''' does the first NewLineChar serve as the separator, and with neither the whole text is
    ''' returned. For example "Leeds, Yorkshire, England" gives "Leeds".
    ''' </summary>
    Public Function GetShortPlaceAddress(ByVal PlaceAddress As String) As String
        Dim FirstCommaPos As Integer = PlaceAddress.IndexOf(",")
        If FirstCommaPos = -1 Then
            FirstCommaPos = PlaceAddress.IndexOf(NewLineChar)
            If FirstCommaPos = -1 Then
                Return PlaceAddress
            End If
            Return PlaceAddress.Substring(0, FirstCommaPos)
        End If
        Return PlaceAddress.Substring(0, FirstCommaPos)
    End Function    
    
    ''' <summary>
    ''' Returns the address up to the second separator. Commas take priority: if any comma exists,
    ''' newlines are ignored. "Leeds, Yorkshire, England" gives "Leeds, Yorkshire"; with only one
    ''' separator, or none, the whole text comes back unchanged.
    ''' </summary>
    Public Function GetMediumPlaceAddress(ByVal PlaceAddress As String) As String
        Dim FirstCommaPos As Integer = PlaceAddress.IndexOf(",")
        Dim SecondCommaPos As Integer
        If FirstCommaPos = -1 Then
            FirstCommaPos = PlaceAddress.IndexOf(NewLineChar)
            If FirstCommaPos = -1 Then
                Return PlaceAddress
            End If
            SecondCommaPos = PlaceAddress.IndexOf(NewLineChar, FirstCommaPos + 1)
            If SecondCommaPos = -1 Then
                Return PlaceAddress
            Else
                Return PlaceAddress.Substring(0, SecondCommaPos)
            End If
        Else
            SecondCommaPos = PlaceAddress.IndexOf(",", FirstCommaPos + 1)
            If SecondCommaPos = -1 Then
                Return PlaceAddress
            Else
                Return PlaceAddress.Substring(0, SecondCommaPos)
            End If
        End If
    End Function    
    
    ''' <summary>
    ''' Reverses the comma-separated parts, trimming each and joining with ", ". For example
    ''' "Leeds,Yorkshire , England" gives "England, Yorkshire, Leeds". The result is empty only when
    ''' there is no comma and the text trims to nothing, in which case the original text, spaces
    ''' included, is returned.
    ''' </summary>
    Public Function GetReversePlaceAddress(ByVal PlaceAddress As String) As String
        Dim PlaceParts() As String
        Dim Formatted As String = String.Empty
        PlaceParts = PlaceAddress.Split(CType(",", Char))
        For n = PlaceParts.Length - 1 To 0 Step -1
            Formatted += PlaceParts(n).Trim
            If n <> 0 Then
                Formatted += ", "
            End If
        Next
        If Formatted.Length = 0 Then
            Return PlaceAddress
        Else : Return Formatted
        End If
    End Function
    
    ''' <summary>
    ''' Writes the source record through GL.AddSourceNode and logs it against SourceID. Under the
    ''' template method the full content (text, note, reference, RTF flag and image links) is saved;
    ''' under the other method only the titles and source type are written. sourcetext, sourcenote
    ''' and ASImages are passed ByRef but are not reassigned here.
    ''' </summary>
    Public Sub SaveSourceInformation(ByVal CurrentEntryType As String, ByVal SourceID As Long, ByVal SourceLongTitle As String, ByVal SourceShortTitle As String, ByRef sourcetext As String, ByRef sourcenote As String, ByVal sourcereference As String, ByRef ASImages As clsImages, ByVal RTFSource As Boolean)
        'Save, or Save and New command clicked, or first page of New wizard completed correctly.
        Dim SourceType As String = Opt.GetStringValue("SourceType", CurrentEntryType)
        Dim Method As Integer = Opt.GetIntegerValue("Method", CurrentEntryType)
        Dim ShortTitle As Boolean = Opt.GetBooleanValue("ShortTitle", CurrentEntryType)
        If Not ShortTitle Then SourceShortTitle = ""
        Dim NewSourceNode As clsGEDCOMNode
        ' The source type option may itself be a small template; text containing "{" or "=" is
        ' resolved through SimpleParse before saving.
        If SourceType.Contains("{") Or SourceType.Contains("=") Then
            SourceType = AutoTextFunctions.SimpleParse(CurrentEntryType, SourceType)
        End If
        ' Both titles are processed on the local copies before either AddSourceNode call, so both
        ' save paths store the processed titles.
        BMDFunctions.UpdateIndividualIDsInText(SourceShortTitle)
        BMDFunctions.UpdateIndividualIDsInText(SourceLongTitle)
        If Method = ESourceTitleMethod.eMethodTemplate Then 'Current edit box values have been set by template, USE_TEMPLATE
            ' Add title for first time.
            If Not Opt.GetBooleanValue("Method1ReferenceInPublicationInformation", CurrentEntryType) Then sourcereference = ""
            NewSourceNode = GL.AddSourceNode(SourceLongTitle, SourceShortTitle, sourcetext, sourcenote, SourceType, sourcereference, RTFSource)
            ASLog.AddAmendTopLevelEntry(clsLog.EntryTypesEnum.asSource, SourceID.ToString.Trim, "", True)
            ' Image links are attached only when images exist; each image's object ID is logged as
            ' a sub-entry of the source, and the change date is stamped only in this case.
            If ASImages.ImageCount > 0 Then
                GL.AddImageLinksBelowNode(NewSourceNode, ASImages)
                For i = 0 To ASImages.ImageCount - 1
                    With ASImages.GetImageDetails(i)
                        ASLog.AddSubEntry(clsLog.EntryTypesEnum.asSource, SourceID, clsLog.EntryTypesEnum.asImagesBelow, .ObjectID)
                    End With
                Next
                GL.AddChangeDateTimeBelow(NewSourceNode)
            End If
        Else 'Edit any changed title, USE_NO_TEMPLATE
            ' Text, note and reference are passed empty and the RTF flag False regardless of the
            ' arguments, so under this method those parameters have no effect.
            NewSourceNode = GL.AddSourceNode(SourceLongTitle, SourceShortTitle, "", "", SourceType, "", False)
            ASLog.AddAmendTopLevelEntry(clsLog.EntryTypesEnum.asSource, SourceID.ToString.Trim, "", True)
        End If
    End Sub            
    
    ' ####################################################
    ' #                                                              Reformat Name
    ' #
    ' ####################################################
    Public Function FormatAsGedcomName(ByVal originalstring As String) As String
        ' Normalises a typed name into GEDCOM form, with the surname between slashes and a space
        ' before the first slash. Traces: "John Smith" gives "John /Smith/"; "Smith" gives "Smith
        ' //"; "John/Smith" gives "John /Smith/"; "John /Smith/Jr" gives "John /Smith/ Jr". Empty
        ' or all-space input returns "". The function name doubles as the working variable
        ' throughout.
        Dim oldstring As String
        Dim slashposition As Integer
        FormatAsGedcomName = Trim(originalstring)
        If Len(FormatAsGedcomName) > 0 Then
            slashposition = InStr(FormatAsGedcomName, "/")
            ' A space is inserted before the first slash only when it is at position 3 or later
            ' and not already preceded by a space; slashposition moves by one to follow the shift.
            If slashposition > 2 Then
                If Mid$(FormatAsGedcomName, slashposition - 1, 1) <> " " Then
                    FormatAsGedcomName = Replace(FormatAsGedcomName, "/", " /", 1, 1)
                    slashposition = slashposition + 1
                End If
            End If
            If slashposition > 0 Then
                Dim nextslashposition As Integer = InStr(slashposition + 1, FormatAsGedcomName, "/")
                ' With a single slash the closing slash is appended, so "John /Smith" becomes
                ' "John /Smith/".
                If nextslashposition = 0 Then
                    FormatAsGedcomName = FormatAsGedcomName & "/"
                Else
                    Dim NewName As String = ""
                    ' Text after the closing slash is kept, but any further slashes become spaces
                    ' and a leading space is ensured, so the suffix never touches the surname's
                    ' closing slash.
                    For n = nextslashposition + 1 To Len(FormatAsGedcomName)
                        If Mid$(FormatAsGedcomName, n, 1) <> "/" Then
                            NewName = NewName & Mid$(FormatAsGedcomName, n, 1)
                        Else
                            NewName = NewName & " "
                        End If
                    Next
                    If Len(NewName) > 0 Then
                        If Left$(NewName, 1) <> " " Then NewName = " " & NewName
                    End If
                    FormatAsGedcomName = Left$(FormatAsGedcomName, nextslashposition) & NewName
                End If
            End If
            ' Repeats the single replacement until nothing changes, because one pass turns four
            ' spaces into two; "a    b" needs two passes to reach "a b".
            Do
                oldstring = FormatAsGedcomName
                FormatAsGedcomName = Replace(FormatAsGedcomName, "  ", " ")
            Loop While oldstring <> FormatAsGedcomName
            If slashposition = 0 Then
                'No slashes in name entered, so assume that surname is last name entered
                Dim spacepos As Integer = InStrRev(FormatAsGedcomName, " ")
                If spacepos = 0 Then
                    FormatAsGedcomName = FormatAsGedcomName & " //"
                Else
                    FormatAsGedcomName = Left(FormatAsGedcomName, spacepos) & "/" & Right(FormatAsGedcomName, Len(FormatAsGedcomName) - spacepos) & "/"
                End If
            End If
        End If
        Return FormatAsGedcomName
    End Function
    
    ''' <summary>
    ''' The entry type whose options apply: for image-link entries the underlying source type,
    ''' otherwise the global CurrentEntryType itself.
    ''' </summary>
    Public Function GetEffectiveSourceType() As String
        If CurrentEntryType = "10" Then
            Return SourceEditInformation.SourceType
        Else
            Return CurrentEntryType
        End If
    End Function
    
    ''' <summary>
    ''' Applies font f and the colour scheme to a whole form, with layout and painting suspended
    ''' until the Finally block so the change shows at once. ColoursOnly keeps every font and
    ''' changes colours only. When the primary monitor's DPI differs from the form's monitor, a
    ''' scaled copy of the font is made; SetFontOnAllSubControls uses it only for items of
    ''' ASMenuStrip controls.
    ''' </summary>
    Public Sub SetFormFont(ByRef frm As System.Windows.Forms.Form, ByRef f As Font, Optional ColoursOnly As Boolean = False)
        frm.SuspendLayout()
        SetFormRedraw(frm, False)
        Dim NewMainTab As Integer = -1
        ' For baptism, marriage, death, burial and birth entries the selected detail tab is
        ' remembered so it can be reselected after layout in the Finally block.
        If frm.Name = "frmMain" AndAlso (CurrentEntryType = "06" Or CurrentEntryType = "04" Or CurrentEntryType = "02" Or CurrentEntryType = "03" Or CurrentEntryType = "05") Then
            NewMainTab = frmMain.TabMainDetails.SelectedIndex
        End If
        Try
            If frm.FormBorderStyle = FormBorderStyle.Sizable Then
                frm.SizeGripStyle = SizeGripStyle.Show
            End If
            ' The font is rebuilt in points, keeping family, size, style and GDI character set, so
            ' a font given in another unit is normalised.
            Dim NewFont As New Font(f.FontFamily, f.Size, f.Style, GraphicsUnit.Point, f.GdiCharSet)
            Dim DpiChangeFraction As Single = 1.0F
            Dim NewFontScaled As Font
            ' For example, with the form on a 144 DPI monitor and the primary at 96 DPI, the
            ' factor is 1.5 and a 9 point font becomes 13.5 points for the scaled copy. When the
            ' DPIs match, the scaled font is the same object as NewFont.
            If PrimaryMonitorDifferentScale(frm, DpiChangeFraction) Then
                NewFontScaled = New Font(f.FontFamily, f.Size * DpiChangeFraction, f.Style, GraphicsUnit.Point, f.GdiCharSet)
            Else : NewFontScaled = NewFont
            End If
            If Not ColoursOnly Then frm.Font = NewFont
            frm.ForeColor = ColourSchemeCurrent.ColourText
            SetFontOnAllSubControls(frm, NewFont, frm, NewFontScaled, ColoursOnly)
            ' Context menus are not in the form's Controls tree, so the main form's menus are
            ' updated here; the rich-text and plain source boxes get their background only when a
            ' scheme is loaded.
            If frm.Name = "frmMain" Then
                UpdateContextMenuStripColourFont(frmMain.ContextMenuAutoText, NewFont)
                UpdateContextMenuStripColourFont(frmMain.ContextMenuGrdCensus, NewFont)
                UpdateContextMenuStripColourFont(frmMain.ContextMenuIndividualSelect, NewFont)
                If Not (ColourSchemeCurrent Is Nothing) Then
                    frmMain.rtfSource.rtfSource.BackColor = ColourSchemeCurrent.ColourRTFBackGround
                    frmMain.rtfNote.rtfSource.BackColor = ColourSchemeCurrent.ColourRTFBackGround
                    frmMain.txtSourceText.BackColor = ColourSchemeCurrent.ColourRTFBackGround
                    frmMain.txtSourceNote.BackColor = ColourSchemeCurrent.ColourRTFBackGround
                End If

            End If
        Finally
            ' Layout resumes with a pass first, then painting is re-enabled and the form
            ' invalidated with its children and painted synchronously, so the redraw reflects the
            ' final layout.
            frm.ResumeLayout(True)
            SetFormRedraw(frm, True)
            frm.Invalidate(True)
            frm.Update()
            If frm.Name = "frmMain" Then
                ' For probate ("07") and MI ("08") entries the shared control is re-laid out and
                ' refreshed after the font change.
                If CurrentEntryType = "08" Or CurrentEntryType = "07" Then
                    frmMain.conProbateMI.ASProbateMI_Resize(Nothing, Nothing)
                    frmMain.conProbateMI.Refresh()
                End If
                ' Setting index 0 and then the saved index makes the tab control treat the saved
                ' page as newly selected, redoing its layout; when the saved index is 0 both
                ' assignments leave it unchanged. The bounds check guards against pages removed
                ' meanwhile.
                If NewMainTab >= 0 AndAlso NewMainTab < frmMain.TabMainDetails.TabPages.Count Then
                    frmMain.TabMainDetails.SelectedIndex = 0
                    frmMain.TabMainDetails.SelectedIndex = NewMainTab
                End If
                frmMain.TabMainDetails.Refresh()
            End If
        End Try
    End Sub
    
    ''' <summary>
    ''' Walks the control tree of Container depth-first, applying font f and scheme colours. Only
    ''' controls of the listed types are styled and descended into; any other control, with
    ''' everything inside it, is skipped. fScaled, when given, replaces f only for ASMenuStrip
    ''' items. ParentForm lets the label rule spot the sample labels of frmCustomise.
    ''' </summary>
    Public Sub SetFontOnAllSubControls(ByRef Container As System.Windows.Forms.Control, ByRef f As Font, ByRef ParentForm As System.Windows.Forms.Form, Optional ByRef fScaled As Font = Nothing, Optional ColoursOnly As Boolean = False)
        'Higher level routine to set font for a single control
        For Each c As Control In Container.Controls
            If TypeOf c Is clsExtendedSplitContainer Or TypeOf c Is ToolStripContainer _
                    Or TypeOf c Is Form Or TypeOf c Is TextBox Or TypeOf c Is Panel _
                    Or TypeOf c Is GroupBox Or TypeOf c Is Button _
                    Or TypeOf c Is ListView Or TypeOf c Is ListBox Or TypeOf c Is ComboBox _
                    Or TypeOf c Is NumericUpDown Or TypeOf c Is DataGridView _
                    Or TypeOf c Is System.Windows.Forms.CheckBox _
                    Or TypeOf c Is System.Windows.Forms.RadioButton _
                    Or TypeOf c Is ASAgeBirthDay Or TypeOf c Is ASIndividualBirthPlace _
                    Or TypeOf c Is ASIndividualNameID Or TypeOf c Is ASLinkedIndividuals _
                    Or TypeOf c Is ASMinister Or TypeOf c Is ASOccupationControl _
                    Or TypeOf c Is ASOptionTitleTemplate Or TypeOf c Is ASOptionShortTitleTemplate _
                    Or TypeOf c Is ASPlaceAddressControl Or TypeOf c Is clsExtendedTabControl _
                    Or TypeOf c Is Label Or TypeOf c Is ASToolStrip Or TypeOf c Is LinkLabel Or TypeOf c Is ASEventDate _
                    Or TypeOf c Is ASMarriageStatus Or TypeOf c Is ASMarriageType Or TypeOf c Is ASTextBoxButtonEditingControl _
                    Or TypeOf c Is ASMainDoubleOption Or TypeOf c Is ASInformant Or TypeOf c Is ASCauseofDeath _
                    Or TypeOf c Is ASBirthRegistrationPerson Or TypeOf c Is ASRichText Or TypeOf c Is ASSourceTemplateField _
                    Or TypeOf c Is ASSourceField Or TypeOf c Is ASOptionAssessment _
                    Or TypeOf c Is ASTreeView Or TypeOf c Is clsExtendedTextBox Or TypeOf c Is clsExtendedComboBox _
                    Or TypeOf c Is ASProbateMI Or TypeOf c Is FlowLayoutPanel Or TypeOf c Is ASSourcePicker Or TypeOf c Is ASMenuStrip _
                    Or TypeOf c Is StatusStrip Or TypeOf c Is ToolStripPanel Or TypeOf c Is ASOptionOccupationList Or TypeOf c Is ASOptionWillProbateFact Or TypeOf c Is ASOptionAdmon Or TypeOf c Is ASOptionPossessions _
                     Or TypeOf c Is ASOptionEstateValue Or TypeOf c Is ASDeathDateCause Or TypeOf c Is ASOptType Or TypeOf c Is ASRefIDOther Or TypeOf c Is ToolStripContainer _
                     Or TypeOf c Is ASProbateMIIndividual Or TypeOf c Is TreeView Or TypeOf c Is ASComboDouble Or TypeOf c Is ASDateDouble _
                    Or TypeOf c Is ASNote Then
                ' Each styled child briefly suspends the container's layout, matched by
                ' ResumeLayout(False) at the end of the iteration; False defers the layout pass,
                ' which SetFormFont performs once at the end.
                Container.SuspendLayout()
                If Not ColoursOnly Then
                    ' Controls whose name ends in "TitleFont", other than cmbRTFTitleFont, get f
                    ' one point larger, built from the family name and style only.
                    If c.Name.EndsWith("TitleFont") AndAlso c.Name <> "cmbRTFTitleFont" Then
                        c.Font = New Font(f.Name, f.Size + 1, f.Style)
                    ElseIf c.Controls.Count = 0 Or TypeOf c Is clsExtendedTabControl Or TypeOf c Is GroupBox Or TypeOf c Is FlowLayoutPanel Then
                        c.Font = New Font(f, f.Style)
                    End If
                End If
                ' Menu strip items get the scaled font when one was supplied, otherwise f, through
                ' UpdateToolStripMenuItemFont, which also recurses into their drop-downs.
                If TypeOf c Is ASMenuStrip Then
                    For Each ti As ToolStripMenuItem In CType(c, ASMenuStrip).Items
                        If Not (fScaled Is Nothing) Then
                            UpdateToolStripMenuItemFont(ti, fScaled, ColoursOnly)
                        Else : UpdateToolStripMenuItemFont(ti, f, ColoursOnly)
                        End If
                    Next
                
                ElseIf TypeOf c Is ToolStripContainer Then
                    ' Only ASToolStrip controls in the top panel are visited; for each item the
                    ' font is set and the text colour is assigned to the container.
                    For Each child As Control In CType(c, ToolStripContainer).TopToolStripPanel.Controls
                        If TypeOf child Is ASToolStrip Then
                            For Each ts As ToolStripItem In CType(child, ASToolStrip).Items
                                If Not ColoursOnly Then ts.Font = New Font(f, f.Style)
                                c.ForeColor = ColourSchemeCurrent.ColourText
                            Next
                        End If
                    Next
                ElseIf TypeOf c Is ToolStrip Then
                    For Each ts As ToolStripItem In CType(c, ToolStrip).Items
                        If Not ColoursOnly Then ts.Font = New Font(f, f.Style)
                        c.ForeColor = ColourSchemeCurrent.ColourText
                    Next
                ElseIf TypeOf c Is DataGridView Then
                    ' Grid header text, cell background and cell text all come from the scheme;
                    ' the grid background itself is set elsewhere, for the main form in
                    ' LoadColoursMainForm.
                    CType(c, DataGridView).ColumnHeadersDefaultCellStyle.ForeColor = ColourSchemeCurrent.ColourText
                    CType(c, DataGridView).DefaultCellStyle.BackColor = ColourSchemeCurrent.ColourDataGridCellBackground
                    CType(c, DataGridView).DefaultCellStyle.ForeColor = ColourSchemeCurrent.ColourDataGridCellText
                ElseIf TypeOf c Is LinkLabel Then
                    ' LinkLabel derives from Label, so this branch must come before the Label
                    ' branch for links to get link colours instead of label treatment.
                    CType(c, LinkLabel).LinkColor = ColourSchemeCurrent.ColourLink
                    CType(c, LinkLabel).ActiveLinkColor = ColourSchemeCurrent.ColourDisabled
                ElseIf TypeOf c Is TextBox Or TypeOf c Is clsExtendedTextBox Or TypeOf c Is ListBox Or TypeOf c Is ComboBox _
                        Or TypeOf c Is clsExtendedComboBox Or TypeOf c Is ListView Or TypeOf c Is DataGridView Then 'TextBox, ListBox, ComboBox, ListView and DataGridView backcolour. Not TreeView - as TreeView is used as companion of Listbox for Facts in multi-value events
                    c.BackColor = ColourSchemeCurrent.ColourTextList
                    If Not ((c.Name = "txtFieldValue" Or c.Name = "cmbFieldValue") And c.FindForm Is frmSourceTemplate) Then c.ForeColor = ColourSchemeCurrent.ColourTextListText 'Force to standard colour for source template combo and textboxes: colour is designed to match data entry fields in Family Historian
                    If TypeOf c Is TextBox Or TypeOf c Is clsExtendedTextBox Then
                        ' Flat schemes give a single-line border, others a 3D border. The TextBox
                        ' cast requires clsExtendedTextBox to derive from TextBox, or CType would
                        ' throw.
                        CType(c, TextBox).BorderStyle = If(ColourSchemeCurrent.FlatStyle, BorderStyle.FixedSingle, BorderStyle.Fixed3D)
                    ElseIf TypeOf c Is ListBox Then
                        CType(c, ListBox).BorderStyle = BorderStyle.None
                    ElseIf TypeOf c Is ComboBox Or TypeOf c Is clsExtendedComboBox Then
                        If TypeOf c Is clsExtendedComboBox Then
                            ' With ComboBorder off the border takes the parent's back colour,
                            ' which makes it invisible against the panel.
                            If ColourSchemeCurrent.ComboBorder Then
                                DirectCast(c, clsExtendedComboBox).BorderColor = SystemColors.WindowFrame
                            Else : DirectCast(c, clsExtendedComboBox).BorderColor = c.Parent.BackColor
                            End If
                        End If
                        c.ForeColor = ColourSchemeCurrent.ColourTextListText
                    End If
                ElseIf TypeOf c Is CheckBox Then
                    c.ForeColor = ColourSchemeCurrent.ColourText
                ElseIf TypeOf c Is System.Windows.Forms.Button Or TypeOf c Is ASTextBoxButtonEditingControl Then
                    ' Buttons named "...flatbutton", in any letter case, sit inside another
                    ' control: borderless, flat and matching the parent background, so they look
                    ' like part of that control.
                    If c.Name.ToLower.EndsWith("flatbutton") Then 'Used as a control with an embedded button
                        CType(c, System.Windows.Forms.Button).FlatStyle = FlatStyle.Flat
                        CType(c, System.Windows.Forms.Button).FlatAppearance.BorderSize = 0
                        If CType(c, System.Windows.Forms.Button).BackColor <> c.Parent.BackColor Then CType(c, System.Windows.Forms.Button).BackColor = c.Parent.BackColor
                    Else
                        c.ForeColor = ColourSchemeCurrent.ColourButtonText
                        ' ButtonStyle 0 uses the system look and control colour, 1 a flat button
                        ' with a one-pixel border on the parent's background, and any other value
                        ' a borderless flat button with the scheme's button background.
                        If ColourSchemeCurrent.ButtonStyle = 0 Then
                            CType(c, System.Windows.Forms.Button).FlatStyle = FlatStyle.System
                            CType(c, System.Windows.Forms.Button).BackColor = SystemColors.Control
                        ElseIf ColourSchemeCurrent.ButtonStyle = 1 Then
                            CType(c, System.Windows.Forms.Button).FlatStyle = FlatStyle.Flat
                            CType(c, System.Windows.Forms.Button).FlatAppearance.BorderSize = 1
                            If CType(c, System.Windows.Forms.Button).BackColor <> c.Parent.BackColor Then CType(c, System.Windows.Forms.Button).BackColor = c.Parent.BackColor
                        Else
                            CType(c, System.Windows.Forms.Button).FlatStyle = FlatStyle.Flat
                            CType(c, System.Windows.Forms.Button).FlatAppearance.BorderSize = 0
                            CType(c, System.Windows.Forms.Button).BackColor = ColourSchemeCurrent.ColourButtonBackGround
                        End If
                    End If
                ElseIf TypeOf c Is Label Then
                    ' A label is repainted as a text field only when its background is none of the
                    ' scheme's panel, sub-panel or form colours nor the system colour named
                    ' "Control", and, on frmCustomise, it is none of the listed colour sample
                    ' labels, whose backgrounds show the chosen colours.
                    If CType(c, Label).BackColor <> ColourSchemeCurrent.ColourPanel And CType(c, Label).BackColor <> ColourSchemeCurrent.ColourSubPanel And CType(c, Label).BackColor <> ColourSchemeCurrent.ColourForm And CType(c, Label).BackColor.Name <> "Control" AndAlso
                            (ParentForm IsNot frmCustomise OrElse (CType(c, Label) IsNot frmCustomise.labButtonText And CType(c, Label) IsNot frmCustomise.labColourDataGridCellBackground And CType(c, Label) IsNot frmCustomise.labColourDataGridCellText And CType(c, Label) IsNot frmCustomise.labColourDataGridRowHighlight And CType(c, Label) IsNot frmCustomise.labColourDisabled And CType(c, Label) IsNot frmCustomise.labColourTextTreeMale And CType(c, Label) IsNot frmCustomise.labColourTextTreeFemale)) Then
                        'Paint as a Textbox, which will disappear if you have a coloured background (e.g. colour button sample box)
                        'Recording the colours accurately for the Relationship type recording in linked individual events
                        c.BackColor = ColourSchemeCurrent.ColourTextList
                        c.ForeColor = ColourSchemeCurrent.ColourTextListText
                    End If
                ElseIf TypeOf c Is ASRichText Then
                    ' The rich-text control's context menu is not a child control, so it is styled
                    ' here explicitly.
                    CType(c, ASRichText).AutoScaleMode = AutoScaleMode.Dpi
                    UpdateContextMenuStripColourFont(CType(c, ASRichText).menRTFcontext, f, ColoursOnly)

                ElseIf TypeOf c Is ASOptionTitleTemplate Then
                    UpdateContextMenuStripColourFont(CType(c, ASOptionTitleTemplate).MnuKeywords, f, ColoursOnly)
                
                ElseIf TypeOf c Is TreeView Then
                    'TreeView is used as companion of Listbox for Facts in multi-value events
                    CType(c, TreeView).BackColor = ColourSchemeCurrent.ColourTextList
                    CType(c, TreeView).ForeColor = ColourSchemeCurrent.ColourTextListText
                Else
                    c.ForeColor = ColourSchemeCurrent.ColourText
                End If
                ' Recursion happens only for controls that passed the type filter, so a skipped
                ' container hides its whole subtree from styling.
                If Not c.Controls Is Nothing AndAlso c.Controls.Count > 0 Then
                    Call SetFontOnAllSubControls(c, f, ParentForm, fScaled, ColoursOnly)
                End If
            End If
            ' These run after the generic colouring, so ASIndividualBirthPlace's own SetColours
            ' has the last word over what was set above.
            If TypeOf c Is ToolStripPanel Then
                CType(c, ToolStripPanel).ForeColor = ColourSchemeCurrent.ColourText
            ElseIf TypeOf c Is ASIndividualBirthPlace Then
                CType(c, ASIndividualBirthPlace).SetColours()
            End If
            Container.ResumeLayout(False)
        Next
    End Sub
    
    ''' <summary>
    ''' Makes every hidden control on the form visible and records which ones were hidden, so
    ''' SetAllControlsInvisibleAgain can restore them. The list is cleared first, so the two calls
    ''' must be paired, and nesting another pair in between would lose the outer record.
    ''' </summary>
    Public Sub SetAllControlsVisibleAndRecord(ByVal f As Form)
        'Sets all child controls visible.
        SetAllControlsVisibleList.Clear()
        SetAllSubControlsVisibleAndRecord(f)
    End Sub
    
    ''' <summary>
    ''' Descends into all children whether or not they were hidden, so controls inside a hidden
    ''' container are recorded and shown too.
    ''' </summary>
    Public Sub SetAllSubControlsVisibleAndRecord(ByVal Container As Control)
        'Recursive subroutine to check for form controls
        For Each c As Control In Container.Controls
            If Not c.Visible Then
                SetAllControlsVisibleList.Add(c)
                c.Visible = True
            End If
            If Not c.Controls Is Nothing AndAlso c.Controls.Count > 0 Then
                SetAllSubControlsVisibleAndRecord(c)
            End If
        Next
    End Sub
    
    ''' <summary>
    ''' Shared between the two routines above and the one below; it holds only controls that were
    ''' hidden before the last record pass.
    ''' </summary>
    Public SetAllControlsVisibleList As New List(Of Control)
    
    ''' <summary>
    ''' Hides recorded controls in reverse order of recording and then clears the list, so a second
    ''' call does nothing. Nothing entries and controls already hidden again are skipped.
    ''' </summary>
    Public Sub SetAllControlsInvisibleAgain(ByVal f As Form)
        For i = SetAllControlsVisibleList.Count - 1 To 0 Step -1
            Dim c As Control = SetAllControlsVisibleList.Item(i)
            If c IsNot Nothing AndAlso c.Visible Then
                c.Visible = False
            End If
        Next
        SetAllControlsVisibleList.Clear()
    End Sub
    
    ''' <summary>
    ''' Sets the strip's font unless ColoursOnly, its text colour, and recursively the colour of its
    ''' menu items.
    ''' </summary>
    Public Sub UpdateContextMenuStripColourFont(ByRef ms As ContextMenuStrip, ByRef f As Font, Optional ColoursOnly As Boolean = False)
        If Not ColoursOnly Then ms.Font = f
        ms.ForeColor = ColourSchemeCurrent.ColourText
        UpdateMenuStripItemColourFont(ms.Items, f, ColoursOnly)
    End Sub
    
    Public Sub UpdateToolStripMenuItemFont(ByRef ms As ToolStripMenuItem, ByRef f As Font, Optional ColoursOnly As Boolean = False)
        If Not ColoursOnly Then ms.Font = f
        ms.ForeColor = ColourSchemeCurrent.ColourText
        UpdateMenuStripItemColourFont(ms.DropDownItems, f, ColoursOnly)
    End Sub
    
    Public Sub UpdateToolStripItemFont(ByRef ms As ToolStripItem, ByRef f As Font, Optional ColoursOnly As Boolean = False)
        If Not ColoursOnly Then ms.Font = f
        ms.ForeColor = ColourSchemeCurrent.ColourText
    End Sub
    
    ''' <summary>
    ''' Recolours only ToolStripMenuItem entries, recursing into those that have drop-down items;
    ''' separators and other item kinds are left alone. The font argument is only passed down and is
    ''' not applied to sub-items here.
    ''' </summary>
    Private Sub UpdateMenuStripItemColourFont(ByVal menItemCollection As ToolStripItemCollection, ByRef f As Font, Optional ColoursOnly As Boolean = False)
        For Each ti As ToolStripItem In menItemCollection
            If TypeOf ti Is ToolStripMenuItem Then
                ti.ForeColor = ColourSchemeCurrent.ColourText
                ' HasDropDown (missing from Mono) adds nothing here: a drop-down without items has nothing to colour.
                If CType(ti, ToolStripMenuItem).HasDropDownItems Then
                    UpdateMenuStripItemColourFont(CType(ti, ToolStripMenuItem).DropDownItems, f, ColoursOnly)
                End If
            End If
        Next
    End Sub
    
    ''' <summary>
    ''' Returns the file's last write time, or a fixed early date when the file does not exist, so a
    ''' missing file always compares as older than any real one.
    ''' </summary>
    Public Function GetFileChangeDate(ByVal filepath As String) As Date
        If FileIO.FileSystem.FileExists(filepath) Then
            Return FileIO.FileSystem.GetFileInfo(filepath).LastWriteTime
        Else
            Return DateValue("01/01/1901")
        End If
    End Function
    
    ''' <summary>
    ''' Maps the two-character entry type codes used throughout this module to display names; an
    ''' unknown code gives "".
    ''' </summary>
    Public Function GetEntryTypeName(ByVal EntryTypeCode As String) As String
        Select Case EntryTypeCode
            Case "01" : Return "Census"
            Case "02" : Return "Baptism"
            Case "03" : Return "Marriage"
            Case "10" : Return "Image link"
            Case "06" : Return "Birth"
            Case "05" : Return "Burial"
            Case "04" : Return "Death"
            Case "08" : Return "MI"
            Case "07" : Return "Probate"
            Case 19 : Return "Address Change"
        End Select
        Return ""
    End Function
    
    Public Sub SetIcon(ByVal TheForm As System.Windows.Forms.Form)
        TheForm.Icon = My.Resources.ASResources.Ancestral_Sources
    End Sub
    
    ''' <summary>
    ''' Compares the first three dot-separated parts numerically with Val, most significant first,
    ''' so "1.10.0" is later than "1.9.5" because 10 &gt; 9. Equal versions give False, and a
    ''' Nothing NewVersion gives False. Both strings need at least three parts, or the array index
    ''' throws; Val reads leading digits, so "3a" counts as 3.
    ''' </summary>
    Public Function IsLaterVersion(ByVal NewVersion As String, ByVal OriginalVersion As String) As Boolean
        If NewVersion Is Nothing Then Return False
        Dim sVersions1() As String = NewVersion.Split(".")
        Dim sVersions2() As String = OriginalVersion.Split(".")
        Dim Later As Boolean = False
        If Val(sVersions1(0)) > Val(sVersions2(0)) Then
            Later = True
        ElseIf Val(sVersions1(0)) = Val(sVersions2(0)) Then
            If Val(sVersions1(1)) > Val(sVersions2(1)) Then
                Later = True
            ElseIf Val(sVersions1(1)) = Val(sVersions2(1)) Then
                If Val(sVersions1(2)) > Val(sVersions2(2)) Then Later = True
            End If
        End If
        Return Later
    End Function
    
    ''' <summary>
    ''' Empties the pending new-records list and restarts the pending ID counter at 1.
    ''' </summary>
    Public Sub ResetNewRecordsToAdd()
        NewRecordsToAdd.Clear()
        NewRecordsToAddNextID = 1
    End Sub
    
    ''' <summary>
    ''' Hidden owner form created lazily on the first help request and reused afterwards.
    ''' </summary>
    Public mHelpParent As Form
    
    Public Sub ShowHelp(Optional ByVal HelpParameter As String = "", Optional ByVal navigator As HelpNavigator = HelpNavigator.Topic, Optional ParentMainForm As Boolean = True)
        ' For topic requests the parameter becomes a page path, for example "Census" gives
        ' "html\hsCensus.htm"; other navigator modes pass it unchanged.
        If navigator = HelpNavigator.Topic Then HelpParameter = "html\hs" & HelpParameter.Trim & ".htm"
        ParentMainForm = False
        If Not ParentMainForm Then
            If mHelpParent Is Nothing Then mHelpParent = New Form
            Help.ShowHelp(mHelpParent, "Ancestral Sources.chm", navigator, HelpParameter)
        Else
            Help.ShowHelp(frmMain, "Ancestral Sources.chm", navigator, HelpParameter)
        End If
    End Sub
    
    ''' <summary>
    ''' Opens a web or mailto address in the default program. Windows does this through the shell
    ''' (Process.Start with the address); Mono on Linux does not, so there it goes to xdg-open.
    ''' </summary>
    Public Sub OpenAddress(ByVal Address As String)
        ' xdg-open receives the address wrapped in quotes as one argument, so spaces in it do not
        ' split it.
        If RunningOnMono Then
            Process.Start("xdg-open", """" & Address & """")
        Else
            Process.Start(Address)
        End If
    End Sub

    ''' <summary>
    ''' Shows a message box with the same arguments as MessageBox.Show, owned by ParentForm when
    ''' given. It is bracketed by the image-viewer on-top checks so an always-on-top viewer cannot
    ''' cover the box while it waits for an answer.
    ''' </summary>
    Public Function ASMessageBox(ByVal text As String,
                                  Optional ByVal caption As String = "Ancestral Sources",
                                  Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK,
                                  Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.Information,
                                  Optional ByVal defaultbutton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1,
                                  Optional ByVal ParentForm As Form = Nothing) As DialogResult
        'Hide AlwaysOnTop image viewer if necessary
        ImageViewerOnTopCheckBefore()
        Dim Result As DialogResult
        If ParentForm Is Nothing Then
            Result = MessageBox.Show(text, caption, buttons, icon, defaultbutton)
        Else
            Result = MessageBox.Show(ParentForm, text, caption, buttons, icon, defaultbutton)
        End If
        ImageViewerOnTopCheckAfter()
        Return Result
    End Function
    
    ''' <summary>
    ''' Remembers whether the image viewer's always-on-top box was ticked before
    ''' ImageViewerOnTopCheckBefore cleared it, so ImageViewerOnTopCheckAfter can restore it.
    ''' </summary>
    Public ImageViewerOnTopCheckValue As Boolean = False
    
    ''' <summary>
    ''' If the viewer is visible with always-on-top ticked, the tick is saved, cleared and the box
    ''' disabled; if unticked but enabled, False is saved and the box disabled. When the box is
    ''' already disabled, for example by an outer call still in progress, nothing changes, so the
    ''' outer saved value survives.
    ''' </summary>
    Public Sub ImageViewerOnTopCheckBefore()
        If ImageForm IsNot Nothing AndAlso ImageForm.Visible Then
            If ImageForm.chkAlwaysOnTop.Checked Then
                ImageViewerOnTopCheckValue = True
                ImageForm.chkAlwaysOnTop.Checked = False
                ImageForm.chkAlwaysOnTop.Enabled = False
            ElseIf ImageForm.chkAlwaysOnTop.Enabled Then
                ImageViewerOnTopCheckValue = False
                ImageForm.chkAlwaysOnTop.Enabled = False
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Acts only while the box is still disabled: restores a saved tick and re-enables the box.
    ''' Calling it without a preceding Before leaves an enabled box alone.
    ''' </summary>
    Public Sub ImageViewerOnTopCheckAfter()
        If Not (ImageForm Is Nothing) AndAlso ImageForm.Visible AndAlso Not ImageForm.chkAlwaysOnTop.Enabled Then
            If ImageViewerOnTopCheckValue Then ImageForm.chkAlwaysOnTop.Checked = ImageViewerOnTopCheckValue
            ImageForm.chkAlwaysOnTop.Enabled = True
        End If
    End Sub
    
    ''' <summary>
    ''' Set by ImageViewerVisibleCheckBefore when it hid the viewer, so the After routine knows to
    ''' show it again.
    ''' </summary>
    Public ImageViewerVisibleValue As Boolean = False
    
    ''' <summary>
    ''' Hides an image viewer that is visible and always on top, recording that it did so; the flag
    ''' is reset first, so a call that hides nothing leaves After with nothing to undo.
    ''' </summary>
    Public Sub ImageViewerVisibleCheckBefore()
        ImageViewerVisibleValue = False
        If Not ImageForm Is Nothing AndAlso Not ImageForm.IsDisposed AndAlso ImageForm.Visible AndAlso ImageForm.AlwaysOnTop Then
            ImageForm.Visible = False
            ImageViewerVisibleValue = True
        End If
    End Sub
    
    ''' <summary>
    ''' Shows the viewer again only if Before hid it and it is still hidden and not disposed.
    ''' </summary>
    Public Sub ImageViewerVisibleCheckAfter()
        If ImageViewerVisibleValue AndAlso ImageForm IsNot Nothing AndAlso Not ImageForm.IsDisposed AndAlso Not ImageForm.Visible Then
            ImageForm.Visible = True
        End If
    End Sub
    
    ''' <summary>
    ''' Asks once for confirmation when any pending new individual exists; the loop exits after the
    ''' first one whatever the answer. It returns True when there are none or the user chooses OK,
    ''' and the default button is Cancel. The extra sentence is added when whole-person or name
    ''' citations are enabled.
    ''' </summary>
    Public Function SaveFollowingWarningAboutNewIndividuals(ByVal FunctionType As String) As Boolean
        SaveFollowingWarningAboutNewIndividuals = True
        If NewRecordsToAdd IsNot Nothing Then
            For Each rec In NewRecordsToAdd
                If rec.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual Then
                    Dim IndividualMessage As String = ""
                    If Opt.GetIntegerValue("WholePersonCitations") > 0 Or Opt.GetBooleanValue("NameCitations") Then IndividualMessage = "Those individuals will Not have citations recorded. "
                    If ASMessageBox("If the " & FunctionType & " changes any records Then the file that Is saved will include the New individual(s) you have added. " & IndividualMessage & " Choose OK If you are happy To go ahead With the " & FunctionType, "Ancestral Sources",
                       MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then SaveFollowingWarningAboutNewIndividuals = False
                    Exit For
                End If
            Next
        End If
    End Function
    
    ''' <summary>
    ''' Linear search of the pending records for a new individual with this ID.
    ''' </summary>
    Public Function IndividualIsNewIndividual(ByVal IndividualID As Long) As Boolean
        IndividualIsNewIndividual = False
        If NewRecordsToAdd IsNot Nothing Then
            For Each rec In NewRecordsToAdd
                If rec.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual AndAlso rec.NewValue = IndividualID Then
                    Return True
                End If
            Next
        End If
    End Function
    
    ''' <summary>
    ''' Linear search of the pending records for a name change of this individual.
    ''' </summary>
    Public Function IndividualHasNameChange(ByVal IndividualID As Long) As Boolean
        IndividualHasNameChange = False
        If NewRecordsToAdd IsNot Nothing Then
            For Each r In NewRecordsToAdd
                If r.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange AndAlso r.NewValue = IndividualID Then
                    Return True
                End If
            Next
        End If
    End Function
    
    ''' <summary>
    ''' Tells whether the individual appears in the current entry: census rows for "01", key or
    ''' linked individuals for the baptism, marriage, death, burial and birth codes, and the
    ''' probate/MI control for "07" and "08". Any other code, including image links, shows an
    ''' "Unknown type" box and returns False.
    ''' </summary>
    Public Function IndividualIsPartOfEntry(ByVal IndividualID As Long, ByVal CurrentEntryType As String) As Boolean
        Dim ret As Boolean = False
        If CurrentEntryType = "01" Then
            For Each Ind As CensusIndividual In CensusIndividuals
                If Ind.ID = IndividualID Then
                    Return True
                End If
            Next
        ElseIf CurrentEntryType = "02" Or CurrentEntryType = "03" Or CurrentEntryType = "04" Or CurrentEntryType = "05" Or CurrentEntryType = "06" Then
            If BMDFunctions.IndividualIsKeyIndividual(IndividualID) Then Return True
            If frmMain.ConLinkedIndividuals.IncludesIndividual(IndividualID) Then Return True
        ElseIf CurrentEntryType = "08" Or CurrentEntryType = "07" Then
            Return frmMain.conProbateMI.IndividualIsPartOfEntry(IndividualID)
        Else
            ASMessageBox("Unknown type")
        End If
        Return ret
    End Function
    
    ''' <summary>
    ''' Adds citations for pending new individuals and name changes that belong to the current
    ''' entry: whole-person citations for new individuals when that option is at least 1, and name
    ''' citations for name-change records when that option is at least 1. Each added citation is
    ''' logged as a sub-entry of the individual.
    ''' </summary>
    Public Sub NewIndividualsSaveCitations(ByVal CurrentEntryType As String, ByVal SourceID As String, ByVal CitationWhereInSource As String, ByVal CitationCertaintyAssessment As String, ByVal LinkObject As Integer, ByRef ASImages As clsImages, ByRef CitationDate As String, ByRef CitationText As String, ByVal CitationNoteID As Long, ByVal RTFModeOn As Boolean, ByVal SourceTemplateCitationToAdd As clsSourceTemplateAS)
        'LinkObject indicates whether links to images or other facts are needed in the citation: 0=none, 1=all facts (excluding direct ones), 2=link to census row marker
        'Census and Image citations have check boxes on the main form to prevent links from being created, but never have existing facts (or census rows) to link to.
        If Opt.GetIntegerValue("WholePersonCitations") >= 1 Or Opt.GetIntegerValue("NameCitations") >= 1 Then
            If NewRecordsToAdd IsNot Nothing Then
                For Each rec As strucNewRecordsToAdd In NewRecordsToAdd
                    If rec.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual Or rec.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange Then
                        If IndividualIsPartOfEntry(rec.NewValue, CurrentEntryType) Then
                            If Opt.GetIntegerValue("WholePersonCitations") >= 1 And rec.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividual Then
                                ' The source ID passed to GL comes from the main form's source ID
                                ' label, which must hold a number here, or CLng throws.
                                GL.AddIndividualCitation(rec.NewValue, True, CLng(frmMain.LabSourceID.Text), CitationWhereInSource, CitationCertaintyAssessment, LinkObject, ASImages, CitationDate, CitationText, CitationNoteID, RTFModeOn, SourceTemplateCitationToAdd)
                                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, rec.NewValue.ToString.Trim, clsLog.EntryTypesEnum.asCitation, "whole record")
                            End If
                            If Opt.GetIntegerValue("NameCitations") >= 1 And rec.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange Then
                                GL.AddIndividualCitation(rec.NewValue, False, CLng(frmMain.LabSourceID.Text), CitationWhereInSource, CitationCertaintyAssessment, LinkObject, ASImages, CitationDate, CitationText, CitationNoteID, RTFModeOn, SourceTemplateCitationToAdd)
                                ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, rec.NewValue.ToString.Trim, clsLog.EntryTypesEnum.asCitation, "name")
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Moves the caret, or extends the selection, to the next space to the right or the previous
    ''' space to the left. Trace with "the cat": rightwards from 0 stops at 3 (the space); again
    ''' from 3 runs to the end, 7; leftwards from 7 stops at 3. With Shifted, a right move sets the
    ''' length from the unchanged start, while a left move moves the start and sets the length back
    ''' to the old start. At either end of the text nothing changes.
    ''' </summary>
    Public Sub TextCtrlShiftLeftRight(ByVal t As String, ByVal Right As Boolean, ByVal Shifted As Boolean, ByRef SelectionStart As Integer, ByRef SelectionLength As Integer)
        'Move to the next or previous word depending on whether the right or left arrow key was pressed
        Dim NewSelPos As Integer = 0
        If Right Then
            If SelectionStart < t.Length Then
                NewSelPos = SelectionStart
                Do While NewSelPos < t.Length
                    NewSelPos = NewSelPos + 1
                    If NewSelPos < t.Length AndAlso t.Substring(NewSelPos, 1) = " " Then Exit Do
                Loop
                If Shifted Then
                    SelectionLength = NewSelPos - SelectionStart
                Else
                    SelectionStart = NewSelPos
                    SelectionLength = 0
                End If
            End If
        Else
            If SelectionStart > 0 Then
                NewSelPos = SelectionStart
                Do While NewSelPos > 0
                    NewSelPos = NewSelPos - 1
                    If t.Substring(NewSelPos, 1) = " " Then Exit Do
                Loop
                If Shifted Then
                    SelectionLength = SelectionStart - NewSelPos
                    SelectionStart = NewSelPos
                Else
                    SelectionStart = NewSelPos
                    SelectionLength = 0
                End If
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Fills the history list with baptisms, christenings, marriages, burials and cremations in
    ''' that order, each line holding the type, date, place and address when present, for example
    ''' "Burial: &lt;date&gt; at Leeds (Church Street)". Sorting is switched off before adding so
    ''' that order is kept.
    ''' </summary>
    Public Sub IndividualDisplayVitalRecordHistory(ByVal CurrentIndividualID As Long)
        frmMain.lstCensusBMDHistory.Items.Clear()
        frmMain.lstCensusBMDHistory.Sorted = False
        For Each EventType As String In {"BAPM", "CHR", "MARR", "BURI", "CREM"}
            Dim Facts As List(Of clsGEDCOMTree.Factstruc)
            If EventType = "MARR" Then
                Facts = GL.GetIndividualMarriageFacts(CurrentIndividualID)
            Else
                Facts = GL.GetFactsForIndividual(CurrentIndividualID, EventType)
            End If
            If Facts.Count > 0 Then
                For Each f In Facts
                    Dim Temp As String = ""
                    Select Case EventType
                        Case "BAPM" : Temp += "Baptism: "
                        Case "CHR" : Temp += "Christening: "
                        Case "BURI" : Temp += "Burial: "
                        Case "CREM" : Temp += "Cremation: "
                        Case "MARR" : Temp += "Marriage: "
                    End Select
                    Temp += ReturnDateDescriptionFromGEDCOMDate(f.FactDate)
                    ' The partner's name is added only when the individual has more than one
                    ' marriage, to tell the marriages apart.
                    If EventType = "MARR" And Facts.Count > 1 Then Temp += " to " & GL.NameForenamesSurname(f.PartnerID)
                    If f.Place <> "" Then Temp += " at " & f.Place
                    If f.Address <> "" Then Temp += " (" & f.Address & ")"
                    frmMain.lstCensusBMDHistory.Items.Add(Temp)
                Next
            End If
        Next
        frmMain.LabCensusBMDPanel.Text = "Vital Records"
        frmMain.PanCensusBMD.Visible = True
    End Sub
    
    Public Function GetApplicationProductVersion() As String
        Dim Parts() As String = Application.ProductVersion.Split(".")
        Return Parts(0).ToString & "." & Parts(1).ToString & "." & Parts(2).ToString
    End Function
    
    ''' <summary>
    ''' Decides whether SelectedIndividual may go into a parent box (connameid is the father or
    ''' mother box) given the main individual's parent families. No main individual, or no parent
    ''' family, gives 2. More than one family is refused. With one family and a parent slot empty,
    ''' the pick is allowed when the other slot is empty, holds the person in the other parent box,
    ''' is the selected person, or the other box is empty. With both slots filled, only one of those
    ''' two parents is allowed.
    ''' </summary>
    Private Function CanSelectParent(ByVal SelectedIndividual As Long, ByVal connameid As ASIndividualNameID) As Integer
        'Return value 0 - do not allow selection
        'Return value 1 - allow selection
        'Return value 2 - allow full selection process to continue
        If frmMain.ConIndividualNameID.IndividualID <> -1 Then
            Dim Fams As List(Of clsGEDCOMTree.FamilyParentStruc) = GL.GetIndividualFamilyParents(frmMain.ConIndividualNameID.IndividualID)
            If Fams.Count > 1 Then
                ASMessageBox("As this individual already has more than 1 set of parents defined, Ancestral Sources will not allow you to choose other individuals to be their parents using this method: use 'Add Parents' first.")
                CanSelectParent = 0
            ElseIf Fams.Count = 1 Then
                Dim OtherNameID As ASIndividualNameID
                If connameid Is frmMain.ConFatherNameID Then OtherNameID = frmMain.ConMotherNameID Else OtherNameID = frmMain.ConFatherNameID
                ' Example: the family has Parent1 empty and Parent2 = 12; choosing 30 as father
                ' while the mother box holds 12 matches the other box and gives 1.
                If Fams(0).Parent1 = -1 Then
                    If Fams(0).Parent2 = -1 Then
                        CanSelectParent = 1
                    ElseIf Fams(0).Parent2 = OtherNameID.IndividualID Then
                        CanSelectParent = 1
                    ElseIf Fams(0).Parent2 = SelectedIndividual Then
                        CanSelectParent = 1
                    ElseIf OtherNameID.IndividualID = -1 Then
                        CanSelectParent = 1
                    Else
                        ASMessageBox("This individual already has parents defined and therefore Ancestral Sources will not allow you to choose other individuals to be their parents.")
                        CanSelectParent = 0
                    End If
                Else
                    If Fams(0).Parent2 = -1 Then
                        If Fams(0).Parent1 = -1 Then
                            CanSelectParent = 1
                        ElseIf Fams(0).Parent1 = OtherNameID.IndividualID Then
                            CanSelectParent = 1
                        ElseIf Fams(0).Parent1 = SelectedIndividual Then
                            CanSelectParent = 1
                        ElseIf OtherNameID.IndividualID = -1 Then
                            CanSelectParent = 1
                        Else
                            ASMessageBox("This individual already has parents defined and therefore Ancestral Sources will not allow you to choose other individuals to be their parents.")
                            CanSelectParent = 0
                        End If
                    Else
                        If Fams(0).Parent1 = SelectedIndividual Or Fams(0).Parent2 = SelectedIndividual Then
                            CanSelectParent = 1
                        Else
                            ASMessageBox("This individual already has parents defined and therefore Ancestral Sources will not allow you to choose other individuals to be their parents.")
                            CanSelectParent = 0
                        End If
                    End If
                End If
            Else
                CanSelectParent = 2
            End If
        Else
            CanSelectParent = 2
        End If
        Return CanSelectParent
    End Function
    
    ''' <summary>
    ''' Before a main individual is chosen for a baptism, birth, death or burial entry, looks for an
    ''' existing fact of that kind and, if found, shows the first one and asks what to do. Baptism
    ''' checks christening, then baptism, then adult christening; burial checks burial, then
    ''' cremation; marriage and other types find nothing. It returns False only when the dialog is
    ''' cancelled; OK also flags the entry as a replacement.
    ''' </summary>
    Private Function ReplaceExistingEntryCheck(ByVal CurrentEntryType As String, ByVal IndividualID As Long) As Boolean
        Dim Facts As New List(Of clsGEDCOMTree.Factstruc)
        Dim FactDescription As String = ""
        Dim ContinueSelection As Boolean = True
        If CurrentEntryType = "02" Then
            Facts = GL.GetFactsForIndividual(IndividualID, "CHR")
            If Facts.Count > 0 Then
                FactDescription = "a christening"
            Else
                Facts = GL.GetFactsForIndividual(IndividualID, "BAPM")
                If Facts.Count > 0 Then
                    FactDescription = "a baptism"
                Else
                    Facts = GL.GetFactsForIndividual(IndividualID, "CHRA")
                    If Facts.Count > 0 Then FactDescription = "an adult christening"
                End If
            End If
        ElseIf CurrentEntryType = "06" Then
            Facts = GL.GetFactsForIndividual(IndividualID, "BIRT")
            If Facts.Count > 0 Then FactDescription = "a birth"
        ElseIf CurrentEntryType = "04" Then
            Facts = GL.GetFactsForIndividual(IndividualID, "DEAT")
            If Facts.Count > 0 Then FactDescription = "a death"
        ElseIf CurrentEntryType = "05" Then
            Facts = GL.GetFactsForIndividual(IndividualID, "BURI")
            If Facts.Count > 0 Then
                FactDescription = "a burial"
            Else
                Facts = GL.GetFactsForIndividual(IndividualID, "CREM")
                If Facts.Count > 0 Then FactDescription = "a cremation"
            End If
        End If
        ' CopyCitations is cleared on every call, even when no existing fact is found.
        CopyCitations.Clear()
        If Facts.Count > 0 Then
            Dim FactDetails As String
            Dim Result As DialogResult
            ' Missing date, place or address each show a "<Not recorded>" placeholder, so the
            ' dialog always has three lines.
            With Facts(0)
                FactDetails = "Date: "
                If .FactDate IsNot Nothing AndAlso .FactDate.Length > 0 Then
                    FactDetails += ReturnDateDescriptionFromGEDCOMDate(.FactDate)
                Else
                    FactDetails += "<Not recorded>"
                End If
                FactDetails += vbCrLf & "Place: "
                If .Place IsNot Nothing AndAlso .Place.Length > 0 Then
                    FactDetails += .Place
                Else
                    FactDetails += "<Not recorded>"
                End If
                FactDetails += vbCrLf & "Address: "
                If .Address IsNot Nothing AndAlso .Address.Length > 0 Then
                    FactDetails += .Address
                Else
                    FactDetails += "<Not recorded>"
                End If
            End With
            Dim ExistingFactForm As New frmExistingFact
            ChangeStartUpPositionIfNecessary(ExistingFactForm, frmMain)
            ImageViewerOnTopCheckBefore()
            ' Any result other than OK or Cancel continues the selection without marking a
            ' replacement.
            Result = ExistingFactForm.ShowDialog(Facts(0).FactNode, FactDescription, FactDetails)
            ExistingFactForm.Dispose()
            ImageViewerOnTopCheckAfter()
            If Result = DialogResult.OK Then
                frmMain.ConIndividualNameID.ReplaceEntry = True
            ElseIf Result = DialogResult.Cancel Then
                ContinueSelection = False
            End If
        End If
        Return ContinueSelection
    End Function
    
    ''' <summary>
    ''' Routes an individual picked from the context menu to a name box. For the main box outside
    ''' marriages the existing-fact check runs first, and AndAlso makes it run only in that case.
    ''' Individual and spouse boxes go to AddParentsOrSpouse for death and burial entries, otherwise
    ''' to AddIndividualOrSpouse. Parent boxes are filled according to CanSelectParent, and when the
    ''' full process applies, the other parent may be filled from the chosen parent's spouses.
    ''' </summary>
    Public Sub ContextMenuSelectIndividual(ByVal SelectedIndividual As Long, ByVal ConNameID As ASIndividualNameID)
        If (ConNameID Is frmMain.ConIndividualNameID And CurrentEntryType <> "03") AndAlso Not ReplaceExistingEntryCheck(CurrentEntryType, SelectedIndividual) Then Exit Sub
        If ConNameID Is frmMain.ConIndividualNameID Or ConNameID Is frmMain.ConSpouseNameID Then
            If CurrentEntryType = "05" Or CurrentEntryType = "04" Then
                AddParentsOrSpouse(SelectedIndividual, ConNameID)
            Else
                AddIndividualOrSpouse(SelectedIndividual, ConNameID)
            End If
        ElseIf ConNameID Is frmMain.ConFatherNameID Or ConNameID Is frmMain.ConMotherNameID Then
            Dim SelectResult As Integer = CanSelectParent(SelectedIndividual, ConNameID)
            If SelectResult <> 0 Then
                If SelectResult = 1 Then
                    ConNameID.IndividualID = SelectedIndividual
                Else
                    ConNameID.IndividualID = SelectedIndividual
                    Dim Spouses As New List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc)
                    Dim CustomString As Boolean = Opt.GetBooleanValue("Custom ID", "00")
                    Spouses = GL.GetIndividualsSpouses(SelectedIndividual)
                    Dim ChooseSpouseCollection As New List(Of strucListbox)
                    For i = 0 To Spouses.Count - 1
                        Dim newlistboxitem As strucListbox
                        newlistboxitem.Data = GL.NameForenamesSurnameID(Spouses(i).IndividualID, CustomString)
                        newlistboxitem.Value = Spouses(i).IndividualID
                        ChooseSpouseCollection.Add(newlistboxitem)
                    Next
                    Dim SpouseChosen As strucListbox = Nothing
                    Dim ok As Boolean = False
                    ' With several spouses the user chooses in a dialog, and may cancel; with
                    ' exactly one it is taken automatically; with none nothing else is filled.
                    If ChooseSpouseCollection.Count > 1 Then
                        Dim ChooseForm As New frmMainChooseFamily
                        ChangeStartUpPositionIfNecessary(ChooseForm, frmMain)
                        ChooseForm.Caption = "Choose other parent for this child (or cancel if not applicable):"
                        ChooseForm.YesNoCancelButtons = False
                        ImageViewerOnTopCheckBefore()
                        ChooseForm.ShowDialog(ChooseSpouseCollection)
                        SpouseChosen = ChooseForm.ReturnItem
                        ok = ChooseForm.ItemSelected
                        ChooseForm.Dispose()
                        ImageViewerOnTopCheckAfter()
                    ElseIf ChooseSpouseCollection.Count = 1 Then
                        SpouseChosen = ChooseSpouseCollection(0)
                        ok = True
                    End If
                    If ok Then
                        If ConNameID Is frmMain.ConFatherNameID Then
                            ' The other parent box is filled only when it is empty and a real
                            ' spouse (not -1) was chosen, so an existing entry is never
                            ' overwritten.
                            If Not (SpouseChosen.Value = -1) And frmMain.ConMotherNameID.IndividualID = -1 Then
                                frmMain.ConMotherNameID.IndividualID = SpouseChosen.Value
                            End If
                        ElseIf Not (SpouseChosen.Value = -1) And frmMain.ConFatherNameID.IndividualID = -1 Then
                            frmMain.ConFatherNameID.IndividualID = SpouseChosen.Value
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' When the selected person has parents or spouses on record, a dialog lets the user choose
    ''' which to bring in; afterwards the hide flags follow which of the father, mother and spouse
    ''' boxes are still empty, and the parents tab is re-laid out. Without such relatives the person
    ''' goes straight into the box. A result other than OK clears the box; OK continues with the
    ''' place/address update. answer starts as OK so the no-dialog path also continues.
    ''' </summary>
    Private Sub AddParentsOrSpouse(ByVal SelectedIndividual As Long, ByVal ConNameID As ASIndividualNameID)
        Dim answer As DialogResult = DialogResult.OK
        Dim Parents As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc) = GL.GetIndividualsParents(SelectedIndividual)
        Dim Spouses As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc) = GL.GetIndividualsSpouses(SelectedIndividual) 'No spouses when adding a Spouse - that text box cannot be populated
        If Parents.Count > 0 Or Spouses.Count > 0 Then
            ImageViewerOnTopCheckBefore()
            Dim ChooseForm As Object = New frmChooseParentsOrSpouse
            ChangeStartUpPositionIfNecessary(ChooseForm, frmMain)
            answer = ChooseForm.ShowDialog(SelectedIndividual)
            ChooseForm.Dispose()
            ImageViewerOnTopCheckAfter()
            frmMain.HideFather = frmMain.ConFatherNameID.IndividualID = -1
            frmMain.HideMother = frmMain.ConMotherNameID.IndividualID = -1
            frmMain.HideSpouse = frmMain.ConSpouseNameID.IndividualID = -1
            frmMain.TabParents_Resize(Nothing, Nothing)
        Else
            ConNameID.IndividualID = SelectedIndividual
        End If
        If answer <> DialogResult.OK Then
            ConNameID.Clear(True)
        Else
            frmMain.ConPlaceAddress_KeyPressed()
        End If
    End Sub
    
    ''' <summary>
    ''' Puts the person into ConNameID, then fills the matching parent boxes (father/mother for the
    ''' main box, spouse's father/mother otherwise) from a family the person is a child in, asking
    ''' when there are several. For marriage entries it may then offer the person's recorded spouses
    ''' for the other spouse box, calling itself for the spouse chosen.
    ''' </summary>
    Private Sub AddIndividualOrSpouse(ByVal SelectedIndividual As Long, ByVal ConNameID As ASIndividualNameID)
        ConNameID.IndividualID = SelectedIndividual 'Set Name first for refresh of name display
        Dim Spouses As New List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc)
        Dim CustomString As Boolean = Opt.GetBooleanValue("Custom ID", "00")
        Dim newlistboxitem As strucListbox
        'Offer joined family as option
        Dim ParentFams As List(Of clsGEDCOMTree.FamilyParentStruc) = GL.GetIndividualFamilyParents(SelectedIndividual)
        Dim ChooseParentsCollection As New List(Of strucListbox)
        For i = 0 To ParentFams.Count - 1
            With ParentFams(i)
                If .Parent1 = -1 And .Parent2 = -1 Then
                    newlistboxitem.Data = "Child of existing family (ID: " & .FamilyID.ToString & ") with unknown parents"
                ElseIf .Parent2 = -1 Then
                    newlistboxitem.Data = "Child of existing family (ID: " & .FamilyID.ToString & ") with parent " & GL.NameForenamesSurnameID(.Parent1, CustomString)
                Else
                    newlistboxitem.Data = "Child of existing family (ID: " & .FamilyID.ToString & ") with parents " & GL.NameForenamesSurnameID(.Parent1, CustomString) & " and " & GL.NameForenamesSurnameID(.Parent2, CustomString)
                End If
                ' The item value is the index into ParentFams, used below to read the chosen
                ' family.
                newlistboxitem.Value = i
                ChooseParentsCollection.Add(newlistboxitem)
            End With
        Next
        Dim ParentsCon As ASIndividualNameID
        Dim SpouseCon As ASIndividualNameID
        If ConNameID Is frmMain.ConIndividualNameID Then
            ParentsCon = frmMain.ConFatherNameID
            SpouseCon = frmMain.ConMotherNameID
        Else
            ParentsCon = frmMain.ConSpouseFatherNameID
            SpouseCon = frmMain.ConSpouseMotherNameID
        End If
        ' Parent boxes are cleared only when the person belongs to at least one family. With none,
        ' parents already entered stay. Without cascading, since a parent cleared in a marriage
        ' clears its child too, the person just set above.
        If ChooseParentsCollection.Count > 0 Then
            ParentsCon.Clear(False)
            SpouseCon.Clear(False)
        End If
        Dim FamilyChosen As strucListbox
        Dim ok As Boolean = False

        ' Several families go to a choice dialog, which can be cancelled; a single family is taken
        ' automatically; with none, ok stays False and no parent is filled.
        If ChooseParentsCollection.Count > 1 Then
            With New frmMainChooseFamily
                .Caption = "Choose family for this individual:"
                .YesNoCancelButtons = False
                ImageViewerOnTopCheckBefore()
                .ShowDialog(ChooseParentsCollection)
                FamilyChosen = .ReturnItem
                ok = .ItemSelected
                .Dispose()
                ImageViewerOnTopCheckAfter()
            End With
        ElseIf ChooseParentsCollection.Count = 1 Then
            FamilyChosen = ChooseParentsCollection(0)
            ok = True
        End If
        If ok Then
            With ParentFams(CInt(FamilyChosen.Value))
                Dim FoundFather As Boolean = False
                Dim FoundMother As Boolean = False
                'Make sure that currently selected individual is not selected as both parents: also handle now obsolete parent types of Adoptive and Foster mother and father: move these into the spare data entry field if spare is available, otherwise swap with first field (which should be free...)
                If .Parent1 <> -1 Then
                    ' A husband goes to the father box unless a father is already placed, and a
                    ' wife to the mother box unless a mother is already placed; each spills into
                    ' the other box otherwise. So a family whose two parents are both husbands
                    ' fills father with Parent1 and mother with Parent2. Parents of any other type
                    ' are not placed.
                    If .Parent1Type = clsGEDCOMTree.enumFamilyIndividualType.fiHusband Then
                        If FoundFather Then
                            SpouseCon.IndividualID = .Parent1
                            FoundMother = True
                        Else
                            ParentsCon.IndividualID = .Parent1
                            FoundFather = True
                        End If
                    End If
                    If .Parent1Type = clsGEDCOMTree.enumFamilyIndividualType.fiWife Then
                        If Not FoundMother Then
                            SpouseCon.IndividualID = .Parent1
                            FoundMother = True
                        Else
                            ParentsCon.IndividualID = .Parent1
                            FoundFather = True
                        End If
                    End If
                End If
                If .Parent2 <> -1 Then 'Set names and clear parent types to default
                    If .Parent2Type = clsGEDCOMTree.enumFamilyIndividualType.fiHusband Then
                        If FoundFather Then
                            SpouseCon.IndividualID = .Parent2
                            FoundMother = True
                        Else
                            ParentsCon.IndividualID = .Parent2
                            FoundFather = True
                        End If
                    End If
                    If .Parent2Type = clsGEDCOMTree.enumFamilyIndividualType.fiWife Then
                        If Not FoundMother Then
                            SpouseCon.IndividualID = .Parent2
                            FoundMother = True
                        Else
                            ParentsCon.IndividualID = .Parent2
                            FoundFather = True
                        End If
                    End If
                End If
                If CurrentEntryType = "03" Then
                    'Disable parent boxes because BMD certificate will not include either parent
                    If Not FoundFather Then ParentsCon.Checked = False
                    If Not FoundMother Then SpouseCon.Checked = False
                End If
            End With
        End If
        ParentFams.Clear()
        
        'Check for Spouses if vitals marriage: offer to include dropdown - provided other spouse field free
        If CurrentEntryType = "03" Then
            Dim OtherSpouse As ASIndividualNameID
            If ConNameID Is frmMain.ConIndividualNameID Then OtherSpouse = frmMain.ConSpouseNameID Else OtherSpouse = frmMain.ConIndividualNameID
            If OtherSpouse.IndividualID = -1 Then
                ' Only spouses that are not recorded as children and have a real ID are offered;
                ' the list object is reused from the family choice.
                Dim Spouses2 As List(Of clsGEDCOMTree.IndividualIDAndFamilyIDStruc) = GL.GetIndividualsSpouses(SelectedIndividual)
                ChooseParentsCollection.Clear()
                For i = 0 To Spouses2.Count - 1
                    If Spouses2(i).IndividualType <> clsGEDCOMTree.enumFamilyIndividualType.fiChild AndAlso Spouses2(i).IndividualID <> -1 Then
                        newlistboxitem.Data = GL.NameForenamesSurnameID(Spouses2(i).IndividualID, CustomString)
                        newlistboxitem.Value = i
                        ChooseParentsCollection.Add(newlistboxitem)
                    End If
                Next
                If ChooseParentsCollection.Count >= 1 Then
                    ' The extra choice with value -1 lets the user declare a spouse not yet on
                    ' record, in which case nothing is filled.
                    newlistboxitem.Data = "A previously unrecorded spouse"
                    newlistboxitem.Value = -1
                    ChooseParentsCollection.Add(newlistboxitem)
                    With New frmMainChooseFamily
                        .Caption = "Choose spouse for this marriage:"
                        .YesNoCancelButtons = False
                        ImageViewerOnTopCheckBefore()
                        .ShowDialog(ChooseParentsCollection)
                        FamilyChosen = .ReturnItem
                        ok = .ItemSelected
                        .Dispose()
                        ImageViewerOnTopCheckAfter()
                    End With
                    If ok Then
                        If FamilyChosen.Value <> -1 Then
                            ' The recursion ends after one level: in the inner call the original
                            ' box already holds an individual, so its other-spouse check finds
                            ' that box filled and offers nothing.
                            AddIndividualOrSpouse(Spouses2(CInt(FamilyChosen.Value)).IndividualID, OtherSpouse)
                        End If
                    End If
                End If
            End If        
        End If
    End Sub
    
    Public Function GenerateFlagTag(ByVal Flagname As String) As String
        'Remove any non-capital letters, numbers and spaces from flag names and replace with "_" character
        Const KnownAccents As String = "ŠŒŽšœžŸ¥µÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖØÙÚÛÜÝßàáâãäåæçèéêëìíîïðñòóôõöøùúûüýÿ"
        Const MapAccents As String = "SOZsozYYuAAAAAAACEEEEIIIIDNOOOOOOUUUUYsaaaaaaaceeeeiiiionoooooouuuuyy"
        Dim TempChar As String
        Dim TempPos As Integer
        Dim TempAsc As Integer
        Dim FlagTag As String = "__"
        ' Example: "My flag 1" gives "__MY_FLAG_1". Letters are upper-cased, spaces become
        ' underscores, and characters outside A–Z, 0–9 and space are dropped.
        For n = 0 To Flagname.Length - 1
            TempChar = Flagname.Substring(n, 1)
            TempPos = KnownAccents.IndexOf(TempChar)
            ' An accented letter is looked up by position in the first table and replaced by the
            ' letter at the same position in the second, then upper-cased, so the two tables must
            ' stay the same length and order.
            If TempPos >= 0 Then
                TempChar = MapAccents.Substring(TempPos, 1).ToUpper
            Else
                TempChar = TempChar.ToUpper
                TempAsc = Asc(TempChar)
                If (TempAsc < 65 Or TempAsc > 90) And (TempAsc < 48 Or TempAsc > 57) And Not (TempAsc = 32) Then
                    TempChar = ""
                ElseIf TempAsc = 32 Then
                    TempChar = "_"
                End If
            End If
            If TempChar.Length = 1 Then FlagTag = FlagTag & TempChar
        Next
        ' The tag is cut to 15 characters including the leading "__", so "Occupation Checked"
        ' gives "__OCCUPATION_CH".
        If FlagTag.Length > 15 Then FlagTag = FlagTag.Remove(15)
        Return FlagTag
    End Function
    
    ''' <summary>
    ''' Shows the link-style title label when short titles are on for a non-image entry and
    ''' templated sources are off or allow short titles; otherwise shows the plain label and, if the
    ''' short title was being displayed, puts the long title back into the box.
    ''' </summary>
    Public Sub SetupSourceTitle()
        ' Handle long and short titles
        If CurrentEntryType <> "10" AndAlso Opt.GetBooleanValue("ShortTitle", CurrentEntryType) AndAlso ((Not Opt.GetBooleanValue("TemplatedSources")) Or Opt.GetBooleanValue("TemplatedSourcesAllowShortTitle")) Then
            frmMain.lnkTitleLabel.Visible = True
            frmMain.LabTitleLabel.Visible = False
        Else
            frmMain.lnkTitleLabel.Visible = False
            frmMain.LabTitleLabel.Visible = True
            If Not frmMain.TitleLong Then frmMain.TxtTitle.Text = frmMain.CurrentLongTitle
        End If
    End Sub
    
    ''' <summary>
    ''' Shows the repository of the selected source, or a pending one held in RepositoryToAdd, as a
    ''' label or, when no repository is yet stored, as a link. Text too wide for the label is
    ''' shortened with "..." and the full text goes to a tooltip. It is hidden entirely when
    ''' repository support is off, or when templated sources are on with host major version 7 or
    ''' later.
    ''' </summary>
    Public Sub DisplayRepository()
        If Not (GL Is Nothing) AndAlso (Opt.GetBooleanValue("RepositorySupport") And Not (Opt.GetBooleanValue("TemplatedSources") And GL.VersionFHMajor >= 7)) Then
            frmMain.LabRepositoryLabel.Visible = True
            Dim isNewValue As Boolean = False
            Dim RepositoryText As String
            Dim RepositoryCount As Integer
            RepositoryText = "<No Repository>"
            Dim ExistingRepository As Long = -1
            RepositoryToAdd.HasExistingRepository = False
            If frmMain.DDLSources.SelectedIndex > -1 Then
                Dim CurrenSourceItem As strucListbox = DirectCast(frmMain.DDLSources.SelectedItem, strucListbox)
                Dim ToAddText As String = ""
                ' A pending repository belonging to another source is discarded; otherwise its
                ' display name may be shown instead of "Link a repository...".
                If (RepositoryToAdd.Name.Trim.Length > 0 Or RepositoryToAdd.RepositoryID > -1) AndAlso RepositoryToAdd.SourceID <> CurrenSourceItem.Value Then
                    'Previously set repository is for a different source, so reset it.
                    RepositoryToAdd.Clear()
                Else
                    ToAddText = RepositoryToAdd.DisplayRepositoryName
                End If
                If CurrenSourceItem.Value = -2 Then
                    'Will not display a repository for a new source until it has been saved because the Repository displayed in Drop down list would be reloaded: Example <No Repository>
                    'Additionally, any repository ID being displayed will have the SourceID of the previous one, 
                    '   so could result in the displayed source and displayed repository not being paired up.
                    'Hence disable changes to repository by clearing any stored repository just in case.
                    RepositoryText = "<No Repository>"
                    RepositoryToAdd.Clear()
                ElseIf CurrenSourceItem.Value = -1 Then
                    If ToAddText = "" Then
                        RepositoryText = "Link a repository..."
                        RepositoryToAdd.Clear()
                    Else : RepositoryText = ToAddText
                    End If
                    isNewValue = True
                Else
                    'Expected general case: Get repository count and repository string
                    GL.GetSourceRepositoryCountAndTitles(CurrenSourceItem.Value, RepositoryCount, RepositoryText, ExistingRepository)
                    ' A saved source without repositories also shows the link, with any pending
                    ' name instead of the prompt.
                    If RepositoryCount = 0 Then
                        If ToAddText = "" Then
                            RepositoryText = "Link a repository..."
                        Else
                            RepositoryText = ToAddText
                        End If
                        isNewValue = True
                    End If
                End If

            End If
            RepositoryText = RepositoryText.Replace(" ", " ")
            Dim g As Graphics = frmMain.LabRepository.CreateGraphics
            ' For example, a name twice the label width is cut one character at a time, each trial
            ' measured with "..." appended, until it fits or only the ellipsis is left.
            If g.MeasureString(RepositoryText, frmMain.LabRepository.Font).Width > frmMain.LabRepository.ClientRectangle.Width Then
                frmMain.aToolTip.SetToolTip(frmMain.LabRepository, RepositoryText)
                Dim n As Integer = Len(RepositoryText) - 1
                Do While n >= 0 AndAlso g.MeasureString(RepositoryText.Substring(0, n) & "...", frmMain.LabRepository.Font).Width > frmMain.LabRepository.ClientRectangle.Width
                    n = n - 1
                    If n > 0 Then
                        RepositoryText = RepositoryText.Substring(0, n) & "..."
                    End If
                Loop
                ' Ampersands are doubled because a Label treats a single & as a mnemonic marker
                ' and would hide it.
                frmMain.LabRepository.Text = RepositoryText.Replace("&", "&&")
            Else
                frmMain.aToolTip.SetToolTip(frmMain.LabRepository, "")
                frmMain.LabRepository.Text = RepositoryText.Replace("&", "&&")
            End If
            g.Dispose()
            ' A link is shown for a repository still to be linked; otherwise the plain label is
            ' shown, the pending repository is cleared and HasExistingRepository records whether
            ' the source already has one.
            If isNewValue Then
                frmMain.LabRepository.Visible = False
                frmMain.lnkRepository.Text = frmMain.LabRepository.Text
                frmMain.lnkRepository.Visible = True
            Else
                frmMain.LabRepository.Visible = True
                frmMain.lnkRepository.Visible = False
                If Not (RepositoryToAdd Is Nothing) Then
                    RepositoryToAdd.Clear()
                    If ExistingRepository <> -1 Then
                        RepositoryToAdd.HasExistingRepository = True
                    End If
                End If
            End If
        Else
            frmMain.LabRepository.Visible = False
            frmMain.lnkRepository.Visible = False
            frmMain.LabRepositoryLabel.Visible = False
        End If
    End Sub
    
    ''' <summary>
    ''' Saves or looks up the pending repository, then links it to the source or removes that link
    ''' as CreateLinkToSource says. When there is no repository ID (-1), nothing changes. Only a new
    ''' link is logged.
    ''' </summary>
    Public Sub SaveRepositoryInformation(ByVal SourceID As Long, ByVal CreateLinkToSource As Boolean)
        If Opt.GetBooleanValue("RepositorySupport") Then
            Dim RepositoryID As Long = RepositoryToAdd.SaveOrGetRepositoryID()
            If RepositoryID > -1 Then 'Only do something if there is a repository ID to add or create a link to
                If CreateLinkToSource Then
                    GL.AddRepositoryToSource(SourceID, RepositoryID)
                    ASLog.AddSubEntry(clsLog.EntryTypesEnum.asSource, SourceID.ToString, clsLog.EntryTypesEnum.asRepositoryCitation, RepositoryID.ToString)
                Else
                    GL.DeleteRepositoryFromSource(SourceID, RepositoryID)
                End If
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Always empties RetainedSettings first, then shows the retain-data dialog when this entry
    ''' type asks for it, unless the program was started to close after saving or the close-on-exit
    ''' option is 1. The dialog is disposed after closing and the image-viewer visibility check is
    ''' skipped.
    ''' </summary>
    Public Sub DisplayRetainForm()
        RetainedSettings.Clear()
        If Not CommandLineArguments.CloseAfterSave And Opt.GetIntegerValue("CloseOnExit") <> 1 Then
            'Check retain form open is possible
            If Opt.GetBooleanValue("DisplayRetainForm", CurrentEntryType) Then
                Dim Result As DialogResult = DialogResult.Ignore
                Call ShowDialogForm(Of frmRetainData)(frmMain, True, False, Result) 'Image viewer visible issue
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Reads the certainty assessment option for the source type; with host major version 7 or
    ''' later, a non-empty value under the newer "Assessment" key replaces it.
    ''' </summary>
    Public Function GetAssessment(ByVal SourceType As String) As String
        Dim tmpass As String = Opt.GetStringValue("CertaintyAssessment", SourceType)
        If GL.VersionFHMajor >= 7 Then 'cwe121 For Family Historian 7, allow for both new and previous names for assessment text box
            Dim tmpass7 As String = Opt.GetStringValue("Assessment", SourceType)
            If tmpass7 <> "" Then tmpass = tmpass7
        End If
        Return tmpass

    End Function
    
    Public Function IsAlphaNum(ByVal strInputText As String) As Boolean
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' pattern  Name         Description 
        ' ^        Beginning    The beginning of the string 
        ' \s       Whitespace   Any whitespace character such space,tab and vertical tab 
        ' ?        Optional     Matches zero or one occurance of the item that precedes it 
        ' *        Matches      Zero or more occurance of the item that preceds it 
        ' +        Matches      One or more occurance of the item that precedes it 
        ' .        Matches      Any characters except the new line character 
        ' (?i:)    Options      Optional case insensitive matching 
        ' $        Group        Returns substring matched by any enclosed subexpressions 
        ' $        Ending       The end of the string 
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim Ret As Boolean = False
        ' True only for one or more ASCII letters or digits; the empty string and any space,
        ' accent or punctuation give False.
        If Text.RegularExpressions.Regex.IsMatch(strInputText, "^[a-zA-Z0-9]+$") Then
            Ret = True
        Else
            Ret = False
        End If
        Return Ret
    End Function
    
    ''' <summary>
    ''' Normalises spacing around commas, for example "Leeds ,  Yorkshire,,England " becomes "Leeds,
    ''' Yorkshire, England". Each rule repeats until stable: collapse double spaces, remove spaces
    ''' before and after commas, collapse double commas, then, when the option is on, trim outer
    ''' spaces and commas, and finally put one space after every comma. With the option off, leading
    ''' and trailing spaces and commas remain.
    ''' </summary>
    Public Sub PlaceAddressTidy(ByRef PAString As String)
        Do While PAString.Replace("  ", " ") <> PAString
            PAString = PAString.Replace("  ", " ")
        Loop
        Do While PAString.Replace(" ,", ",") <> PAString
            PAString = PAString.Replace(" ,", ",")
        Loop
        Do While PAString.Replace(", ", ",") <> PAString
            PAString = PAString.Replace(", ", ",")
        Loop
        Do While PAString.Replace(",,", ",") <> PAString
            PAString = PAString.Replace(",,", ",")
        Loop
        If Opt.GetBooleanValue("AutoTextPlaceTidy") Then
            PAString = PAString.Trim
            PAString = PAString.Trim(","c)
            PAString = PAString.Trim
        End If
        PAString = PAString.Replace(",", ", ")
    End Sub
    
    ' Tools to assist with autolayout
    Public Sub SetControlLocationCentreAlignedHorizontal(ByVal c As Control)
        ' A form parent is measured by its client area, which excludes borders and title bar;
        ' other parents by their full size. For example, client width 400 and control width 100
        ' give Left = 150. The helpers below follow the same rule, and all do nothing for a
        ' control without a parent.
        If Not (c.Parent Is Nothing) Then
            If TypeOf c.Parent Is Form Then
                c.Left = CInt(c.Parent.ClientRectangle.Width / 2 - (c.Width / 2))
            Else : c.Left = CInt(c.Parent.Width / 2 - (c.Width / 2))
            End If
        End If
    End Sub
    
    Public Sub SetControlLocationRightAligned(ByVal c As Control, ByVal spacer As Integer)
        If Not (c.Parent Is Nothing) Then
            If TypeOf c.Parent Is Form Then
                ' For example, client width 400, control width 100 and spacer 8 give Left = 292.
                c.Left = c.Parent.ClientRectangle.Width - (c.Width + spacer)
            Else : c.Left = c.Parent.Width - (c.Width + spacer)
            End If
        End If
    End Sub
    
    Public Sub SetControlLocationBottomAligned(ByVal c As Control, ByVal spacer As Integer)
        If Not (c.Parent Is Nothing) Then
            If TypeOf c.Parent Is Form Then
                c.Top = c.Parent.ClientRectangle.Height - (c.Height + spacer)
            Else : c.Top = c.Parent.Height - (c.Height + spacer)
            End If
        End If
    End Sub
    
    Public Sub SetControlSizeToBottom(ByVal c As Control, ByVal spacer As Integer)
        If Not (c.Parent Is Nothing) Then
            If TypeOf c.Parent Is Form Then
                ' Stretches the control down to spacer pixels above the parent's bottom edge,
                ' keeping its top.
                c.Height = c.Parent.ClientRectangle.Height - (c.Top + spacer)
            Else : c.Height = c.Parent.Height - (c.Top + spacer)
            End If
        End If
    End Sub
    
    Public Sub SetControlSizeToRight(ByVal c As Control, ByVal Spacer As Integer)
        If Not (c.Parent Is Nothing) Then
            If TypeOf c.Parent Is Form Then
                c.Width = c.Parent.ClientRectangle.Width - (c.Left + Spacer)
            Else : c.Width = c.Parent.Width - (c.Left + Spacer)
            End If
        End If
    End Sub
    
    Public Sub SetControlSizeToRightBeforeOtherControl(ByVal c As Control, ByVal c2 As Control, ByVal Spacer As Integer)
        ' These sibling helpers act only when both controls share the same parent, so the
        ' coordinates compare in one space. c2 must not be Nothing, since the non-short-circuit
        ' And reads c2.Parent.
        If Not (c.Parent Is Nothing) And Not (c2.Parent Is Nothing) AndAlso c.Parent Is c2.Parent Then
            ' The width ends Spacer pixels before c2's left edge; if c2 starts left of c, the
            ' width becomes negative.
            c.Width = c2.Left - c.Left - Spacer
        End If
    End Sub
    
    Public Sub SetControlSizeToBottomBeforeOtherControl(ByVal c As Control, ByVal c2 As Control, ByVal Spacer As Integer)
        If Not (c.Parent Is Nothing) And Not (c2.Parent Is Nothing) AndAlso c.Parent Is c2.Parent Then
            c.Height = c2.Top - c.Top - Spacer
        End If
    End Sub
    
    Public Sub SetControlLocationToBelowOtherControl(ByVal c As Control, ByVal c2 As Control, ByVal Spacer As Integer)
        If Not (c.Parent Is Nothing) And Not (c2.Parent Is Nothing) AndAlso c.Parent Is c2.Parent Then
            c.Top = c2.Top + c2.Height + Spacer
        End If
    End Sub
    
    Public Sub SetControlLocationToRightOfOtherControl(ByVal c As Control, ByVal c2 As Control, ByVal Spacer As Integer)
        If Not (c.Parent Is Nothing) And Not (c2.Parent Is Nothing) AndAlso c.Parent Is c2.Parent Then
            c.Left = c2.Left + c2.Width + Spacer
        End If
    End Sub
    
    Public Sub SetControlLocationToLeftOfOtherControl(ByVal c As Control, ByVal c2 As Control, ByVal Spacer As Integer)
        If Not (c.Parent Is Nothing) And Not (c2.Parent Is Nothing) AndAlso c.Parent Is c2.Parent Then
            c.Left = c2.Left - (c.Width + Spacer)
        End If
    End Sub
    
    Public Function GedcomRTFStrip(ByVal RTFText As String)
        'Return text in RTFText with RTF tags and Gedcom pointer references removed
        Dim Output As String = ""
        Dim IsTag As Boolean = False
        Dim IsEscape As Boolean = False
        Dim StartOfTag As String = ""
        Dim IsRec As Boolean = False
        Dim IsRecValue As Boolean = False
        For Each c As Char In RTFText
            If IsEscape Then
                Output += c
                IsEscape = False
            ElseIf c = "\" Then
                IsEscape = True
            ElseIf c = "<" Then
                IsRec = False
                IsRecValue = False
                IsTag = True
                StartOfTag = ""
            ElseIf c = ">" Then
                IsRec = False
                IsRecValue = False
                IsTag = False
            ElseIf Not IsTag Then
                Output += c
            Else
                ' Inside a tag, characters build StartOfTag until it reads exactly "rec="; a
                ' following quote starts the kept value, which runs to the next quote. A tag that
                ' starts any other way never matches, so its contents are all dropped.
                If IsRec And c = """" Then
                    IsRecValue = True
                    IsRec = False
                ElseIf IsRecValue Then
                    If c = """" Then
                        IsRecValue = False
                    Else
                        Output += c
                    End If
                ElseIf Not IsRec Then
                    StartOfTag += c.ToString.ToLower
                    If StartOfTag = "rec=" Then
                        IsRec = True
                    End If
                End If
            End If
        Next
        Return Output
    End Function
    
    ''' <summary>
    ''' Turns Nothing into "" and anything else into its ToString text.
    ''' </summary>
    Public Function IsNullString(ByVal value As Object) As String
        If value Is Nothing Then
            Return ""
        Else : Return value.ToString
        End If
    End Function
    
    Public Function IsDigits(ByVal Value As String) As Boolean
        Dim r As System.Text.RegularExpressions.Regex
        r = New System.Text.RegularExpressions.Regex("^[0-9]+$")
        ' True only for one or more ASCII digits; the empty string gives False, and Nothing makes
        ' Match throw.
        If r.Match(Value).Success Then
            Return True
        Else : Return False
        End If
    End Function
    
    ''' <summary>
    ''' Derives the typed letter from the key code, because letter key codes equal the ASCII
    ''' upper-case letters: the code is lower-cased, then upper-cased when exactly one of Caps Lock
    ''' and Shift applies. For example, A with Shift and Caps Lock off gives "A", with both on "a".
    ''' Shift, Tab, arrows, Delete and Control or Alt combinations are excluded, and for those the
    ''' function returns the default Char (code 0).
    ''' </summary>
    Public Function GetKeyCharFromKeyCode(ByVal e As KeyEventArgs) As Char
        'Limited keymap is used for selecting letters
        If e.KeyCode <> Keys.ShiftKey And e.KeyCode <> Keys.Tab And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Delete And e.Modifiers <> Keys.Control And e.Modifiers <> Keys.ControlKey And e.Modifiers <> Keys.Alt Then
            Dim UpperCase As Boolean = False
            If My.Computer.Keyboard.CapsLock Then UpperCase = True
            If e.Modifiers = Keys.Shift Then UpperCase = Not UpperCase
            ' KeyCode, not KeyValue: Mono's KeyValue keeps the modifier bits (Shift gives 65601 for A).
            Dim KeyChar = LCase(Chr(e.KeyCode))
            If UpperCase Then KeyChar = UCase(KeyChar)
            Return KeyChar
        End If
    End Function
    
    Public Sub AddControlToPanel(ByVal ParentPanel As Control, ByVal ChildControl As Control)
        ' Adds the child only if it is not already there, so repeated calls do not re-parent or
        ' reorder it.
        If Not ParentPanel.Controls.Contains(ChildControl) Then
            ParentPanel.Controls.Add(ChildControl)
        End If
    End Sub
    
    ''' <summary>
    ''' Where MoveFormToPrimaryMonitorIfRequired parked the form from; only one form can be parked
    ''' at a time.
    ''' </summary>
    Dim MoveToPrimaryMonitorPreviousLocation As Point
    
    ''' <summary>
    ''' For existing individuals, adds or updates a whole-person citation when that option is 2 and
    ''' the individual is not pending as new, and a name citation when that option is 2 and no name
    ''' change is pending; each is logged. New individuals and name changes are handled by
    ''' NewIndividualsSaveCitations instead. The source ID is read from the main form's label, and
    ''' the images come from the global ASImages, not from a parameter.
    ''' </summary>
    Public Sub SaveCreateWholePersonCitation(ByVal ThisIndividualID As Long, ByVal sourceid As Long, ByVal Noteid As Long, ByVal WhereInSource As String,
                                                                               ByVal CitationEntryDate As String, ByVal CitationText As String, ByVal CertaintyAssessment As String, ByVal AddImagesToOtherEvents As Boolean,
                                                                               ByVal RTFModeOn As Boolean, ByVal SourceTemplateCitationToAdd As clsSourceTemplateAS)
        'Whole person citations are not supported by the Family Historian UI so are not written to the FHW file.
        'Existing citations are completely updated to the current settings.
        'When a new source is created, no linking to existing facts occurs. Fact-specific citations can be added in Edit Source data once the new source is saved.
        'When editing an existing source, whole person and name citations can be added, and existing citations updated.
        Dim ExistingCitationIDWhole As GedcomTreeresult
        Dim ExistingCitationIDName As GedcomTreeresult
        If Opt.GetIntegerValue("WholePersonCitations") = 2 AndAlso Not IndividualIsNewIndividual(ThisIndividualID) Then
            ExistingCitationIDWhole = GL.AddIndividualCitation(ThisIndividualID, True, CLng(frmMain.LabSourceID.Text), WhereInSource,
                                                                                                                            CertaintyAssessment, AddImagesToOtherEvents, ASImages, CitationEntryDate, CitationText, Noteid,
                                                                                                                            RTFModeOn, SourceTemplateCitationToAdd)
            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ThisIndividualID.ToString.Trim, clsLog.EntryTypesEnum.asCitation, "whole record")
        End If
        If Opt.GetIntegerValue("NameCitations") = 2 AndAlso Not IndividualHasNameChange(ThisIndividualID) Then
            ExistingCitationIDName = GL.AddIndividualCitation(ThisIndividualID, False, CLng(frmMain.LabSourceID.Text), WhereInSource,
                                                                                                                        CertaintyAssessment, AddImagesToOtherEvents, ASImages, CitationEntryDate, CitationText, Noteid,
                                                                                                                         RTFModeOn, SourceTemplateCitationToAdd)
            ASLog.AddSubEntry(clsLog.EntryTypesEnum.asIndividual, ThisIndividualID.ToString.Trim, clsLog.EntryTypesEnum.asCitation, "name")
        End If
    End Sub
    
    ''' <summary>
    ''' Original toolbar images keyed by toolbar name and item name, so resizing always starts from
    ''' the original and repeated size changes never compound.
    ''' </summary>
    Private ToolbarImages As New Dictionary(Of String, Image)
    
    ''' <summary>
    ''' Resizes every toolbar image to a square from the cached original's width by the ToolbarSize
    ''' option: 1 gives 75%, 2 gives 85%, 3 gives 115%, 4 gives 125%, and 0 restores the original.
    ''' For a 24 pixel icon that is 18, 20, 28 and 30 pixels. The first image seen for an item
    ''' becomes the cached original.
    ''' </summary>
    Public Sub UpdateToolbarSize(ByRef tb As ToolStrip)
        If Opt IsNot Nothing Then
            Dim ts As Integer = Opt.GetIntegerValue("ToolbarSize", "00")
            'Record original image and reload if User has changed settings
            For Each i As ToolStripItem In tb.Items
                If i.Image IsNot Nothing Then
                    Dim TempImage As Image = Nothing
                    If Not ToolbarImages.TryGetValue(tb.Name & "_" & i.Name, TempImage) Then
                        ToolbarImages.Add(tb.Name & "_" & i.Name, i.Image)
                        TempImage = i.Image
                    Else
                        If ts = 0 AndAlso i.Image IsNot TempImage Then i.Image = TempImage
                    End If
                    Dim w = TempImage.Width
                    If ts = 1 Then
                        i.Image = New Bitmap(TempImage, New Size(CInt(w * 0.75), CInt(w * 0.75)))
                    ElseIf ts = 2 Then
                        i.Image = New Bitmap(TempImage, New Size(CInt(w * 0.85), CInt(w * 0.85)))
                    ElseIf ts = 3 Then
                        i.Image = New Bitmap(TempImage, New Size(CInt(w * 1.15), CInt(w * 1.15)))
                    ElseIf ts = 4 Then
                        i.Image = New Bitmap(TempImage, New Size(CInt(w * 1.25), CInt(w * 1.25)))
                    End If
                    tb.PerformLayout()
                End If
            Next
        End If
    End Sub
    
    ''' <summary>
    ''' Returns "32 bit" or "64 bit" from the pointer size, adding " Arm" or " Emulated" when the
    ''' native machine value matches the one tested. A process machine value of 0 or equal to the
    ''' native one counts as running natively. Any exception from the native call is swallowed and
    ''' leaves just the bitness text.
    ''' </summary>
    Public Function GetArmIntelVersion() As String
        
        Dim text As String = IIf(IntPtr.Size = 4, "32 bit", "64 bit")
        
        Dim processModel As UInt16, machine As UInt16
        Try
            If IsWow64Process2(Process.GetCurrentProcess().Handle, processModel, machine) AndAlso machine = &HAA64US Then
                If processModel = machine Or processModel = 0 Then
                    'ARM
                    text = text & " Arm"
                Else
                    'Emulated
                    text = text & " Emulated"
                End If
            End If
        Catch ex As Exception
        End Try
        Return text
    End Function
    
    Public Function FontSizeScale(ByVal CurrentForm As System.Windows.Forms.Form, ByVal FontSize As String) As Single
        ' Rounds the size text to a whole number with Math.Round, which rounds halves to even:
        ' "10.5" gives 10, "11.5" gives 12. CSng parses with the current culture's decimal
        ' separator.
        Dim FontNo As Integer = Math.Round(CSng(FontSize), 0)
        Dim CurrentDeviceDpi As Integer = GetFormDpi(CurrentForm)
        Return FontNo
    End Function
    
#Region "Scaling"

    ''' <summary>
    ''' True under Mono, whose Windows Forms differs from Windows' in the places that read this.
    ''' Looked up once, since a combo box reads it on every paint message.
    ''' </summary>
    Public ReadOnly RunningOnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    ''' <summary>
    ''' Joins the method MethodName of Handler to the DPI event EventName of each target. Mono's
    ''' Windows Forms has neither the DPI events nor DeviceDpi, and a Handles clause on a missing
    ''' event stops the form from loading, so these are reached by name where the framework has them.
    ''' </summary>
    Public Sub AddDpiHandler(Handler As Object, MethodName As String, EventName As String, ParamArray Targets() As Control)
        ' For each target, finds the event by name and attaches a delegate to the named instance
        ' method of Handler, public or not. Targets without the event are skipped silently; the
        ' method must exist and match the event's delegate signature, or CreateDelegate throws.
        For Each Target As Control In Targets
            Dim DpiEvent As Reflection.EventInfo = Target.GetType.GetEvent(EventName)
            If DpiEvent IsNot Nothing Then DpiEvent.AddEventHandler(Target, [Delegate].CreateDelegate(DpiEvent.EventHandlerType, Handler,
                Handler.GetType.GetMethod(MethodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)))
        Next
    End Sub

    ''' <summary>
    ''' The control's DeviceDpi, or 96 where the framework (Mono) has no DeviceDpi.
    ''' </summary>
    Public Function DeviceDpiOf(Target As Control) As Integer
        ' The property is looked up by reflection on every call, so code compiled against a
        ' framework without DeviceDpi still runs and gets 96.
        Dim DpiProperty As Reflection.PropertyInfo = GetType(Control).GetProperty("DeviceDpi")
        Return If(DpiProperty Is Nothing, 96, CInt(DpiProperty.GetValue(Target, Nothing)))
    End Function
    
    ''' <summary>
    ''' For example, a form on a 120 DPI monitor gives 1.25 and one on 144 DPI gives 1.5.
    ''' </summary>
    Public Function ScaleFractionCalculate(ByVal CurrentForm As Form) As Single
        'Get or calculate font fraction for MeasureText being used to size a essential backgound label on main form currently not scaling properly when
        'Going from higher to lower dpi monitors
        Return GetFormDpi(CurrentForm) / 96
    End Function
    
    ''' <summary>
    ''' Two declarations of the same native function: this one takes the DPI type as a plain
    ''' integer, used with MDT_EFFECTIVE_DPI; the one below takes the enum, used by GetFormDpi.
    ''' </summary>
    <DllImport("Shcore.dll")>
    Private Function GetDpiForMonitor(ByVal hMonitor As IntPtr, ByVal dpiType As Integer, ByRef dpiX As UInt32, ByRef dpiY As UInt32) As Integer
    End Function
    
    <DllImport("Shcore.dll")>
    Private Function GetDpiForMonitor(ByVal hmonitor As IntPtr, ByVal dpiType As Monitor_DPI_Type, ByRef dpiX As UInt32, ByRef dpiY As UInt32) As Integer
    End Function
    
    <DllImport("User32.dll")>
    Private Function MonitorFromPoint(ByVal pt As System.Drawing.Point, ByVal dwFlags As UInt32) As IntPtr
    End Function
    
    Private Const MDT_EFFECTIVE_DPI = 0
    Private Const MONITOR_DEFAULTTONEAREST = 2
    
    ''' <summary>
    ''' With several screens, returns the form's DeviceDpi divided by the primary monitor's
    ''' effective DPI, for example 144 / 96 = 1.5, or 1 when they match. With one screen it returns
    ''' 1. The result code of the DPI call is not checked.
    ''' </summary>
    Public Function ScaleFractionFromPrimary(ByVal frm As Form) As Single
        'Get change in primary monitor dpi if it is different to current device /user settings
        ' should return same answer as a comparison between  frm.deviceDpi and startupdpi(frm) but there are known bugs with this.
        ' We can still use frm.deviceDpi though, so if both are the same, we assume it has not changed.
        Dim dpiX As UInt32
        Dim dpiY As UInt32
        If Screen.AllScreens.Count > 1 Then
            For Each scrn As Screen In Screen.AllScreens
                If scrn.Primary Then
                    ' A point one pixel inside the primary screen's top-left corner, with the
                    ' nearest-monitor fallback, identifies that monitor's handle.
                    Dim monptr As IntPtr = MonitorFromPoint(New Point(scrn.Bounds.Left + 1, scrn.Bounds.Top + 1), MONITOR_DEFAULTTONEAREST)
                    Dim pResult = GetDpiForMonitor(monptr, MDT_EFFECTIVE_DPI, dpiX, dpiY)
                    If dpiX <> frm.DeviceDpi Then
                        Return frm.DeviceDpi / dpiX
                    Else
                        Return 1
                    End If
                End If
            Next
        Else
            Return 1
        End If
    End Function
    
    ''' <summary>
    ''' With several screens, compares the primary monitor's effective DPI with the DPI of the
    ''' monitor showing frm; when they differ it sets ScaleFactor to the form DPI over the primary
    ''' DPI and returns True. Otherwise it returns False and leaves ScaleFactor untouched, so
    ''' callers pass it in preset to 1.
    ''' </summary>
    Public Function PrimaryMonitorDifferentScale(ByVal frm As Form, ByRef ScaleFactor As Single) As Boolean
        If Screen.AllScreens.Count > 1 Then
            For Each scrn As Screen In Screen.AllScreens
                If scrn.Primary Then
                    Dim dpiX As UInt32
                    Dim dpiY As UInt32
                    Dim monptr As IntPtr = MonitorFromPoint(New Point(scrn.Bounds.Left + 1, scrn.Bounds.Top + 1), MONITOR_DEFAULTTONEAREST)
                    Dim pResult = GetDpiForMonitor(monptr, MDT_EFFECTIVE_DPI, dpiX, dpiY)
                    If dpiX <> GetFormDpi(frm) Then
                        ScaleFactor = GetFormDpi(frm) / dpiX
                        Return True
                    End If
                End If
            Next
        Else
            Return False
        End If
    End Function
    
    Private Enum Monitor_DPI_Type As Integer
        MDT_Effective_DPI = 0
        MDT_Angular_DPI = 1
        MDT_Raw_DPI = 2
        MDT_Default = MDT_Effective_DPI
    End Enum
    
    ''' <summary>
    ''' Effective DPI of the monitor nearest to the form's window, or 96 if the call fails. Reading
    ''' frm.Handle creates the window if it does not exist yet.
    ''' </summary>
    Public Function GetFormDpi(ByVal frm As Form) As Integer
        Dim dpiX As UInt32
        Dim dpiY As UInt32
        Dim pResult As Integer = GetDpiForMonitor(MonitorFromWindow(frm.Handle, MONITOR_DEFAULTTONEAREST), Monitor_DPI_Type.MDT_Effective_DPI, dpiX, dpiY)
        If pResult = 0 Then
            Return dpiX
        Else
            Return 96
        End If
    End Function
    
    <DllImport("User32.dll")>
    Private Function MonitorFromWindow(ByVal hwnd As IntPtr, ByVal dwFlags As UInt32) As IntPtr
    End Function 'wyx068
    
    ''' <summary>
    ''' Creates and shows a new instance of FormToShow modally. With a parent, the dialog is placed
    ''' at the primary screen's top-left corner; without one, Windows picks the location. The result
    ''' is returned through Result. With Dispose True the form is disposed and Nothing is returned;
    ''' otherwise the caller receives the form and must dispose it.
    ''' </summary>
    Public Function ShowDialogForm(Of FormToShow As {New, Form})(ByVal ParentForm As Form, Optional ByVal Dispose As Boolean = True, Optional ByVal ImageViewerVisibleCheck As Boolean = True, Optional ByRef Result As DialogResult = DialogResult.Ignore) As Form
        If ImageViewerVisibleCheck Then ImageViewerVisibleCheckBefore()
        Dim ChildForm As New FormToShow()
        ChildForm.StartPosition = FormStartPosition.WindowsDefaultLocation
        If ParentForm Is Nothing Then
            Result = ChildForm.ShowDialog
        Else
            Dim scr = Screen.PrimaryScreen
            ChildForm.StartPosition = FormStartPosition.Manual
            Dim X = scr.Bounds.Left
            Dim Y = scr.Bounds.Top
            ChildForm.Location = New Point(X, Y)
            Result = ChildForm.ShowDialog(ParentForm)
        End If
        If ImageViewerVisibleCheck Then ImageViewerVisibleCheckAfter()
        If Dispose Then
            ChildForm.Dispose()
            Return Nothing
        Else
            Return ChildForm
        End If
    End Function
    
    ''' <summary>
    ''' Shows the accent dialog, first moved to the primary monitor when the DPIs differ, and
    ''' returns it undisposed, so the caller owns its disposal.
    ''' </summary>
    Public Function ShowDialogFormAccent(ByVal ParentForm As Form, ByVal Sender As Object, ByVal e As KeyPressEventArgs, ByVal CaretPosition As Integer, Optional ByVal ImageViewerVisibleCheck As Boolean = True) As Form
        If ImageViewerVisibleCheck Then ImageViewerVisibleCheckBefore()
        Dim ChildForm As Form = New frmAccentDialog
        MoveFormToPrimaryMonitorIfRequired(ChildForm)
        With CType(ChildForm, frmAccentDialog)
            .ShowDialog(ParentForm, Sender, e, CaretPosition)
            If ImageViewerVisibleCheck Then ImageViewerVisibleCheckAfter()
            Return CType(ChildForm, Form)
        End With
    End Function
    
    ''' <summary>
    ''' Centres frm over parentfrm, scaling frm's size by the parent DPI over its own. For example,
    ''' parent at (100,100) sized 800x600 at 144 DPI, and a 200x100 form at 96 DPI (ratio 1.5) gives
    ''' (350, 325).
    ''' </summary>
    Public Sub MoveFormToCentre(ByRef frm As Form, ByRef parentfrm As Form)
        If frm Is Nothing Then Exit Sub
        Dim prevdpi As Single = GetFormDpi(frm)
        Dim currentdpi As Single = GetFormDpi(parentfrm)
        frm.Location = New Point(parentfrm.Location.X + (parentfrm.Width / 2 - frm.Width * currentdpi / prevdpi / 2), parentfrm.Location.Y + (parentfrm.Height / 2 - frm.Height * currentdpi / prevdpi / 2))
    End Sub
    
    ''' <summary>
    ''' Set while a form is parked on the primary monitor, so MoveFormFromPrimaryMonitorIfRequired
    ''' knows to restore it.
    ''' </summary>
    Dim MoveToPrimaryMonitor As Boolean = False
    
    ''' <summary>
    ''' When the DPIs differ, hides the form, saves its location and moves it to the primary
    ''' screen's working area corner; MoveFormFromPrimaryMonitorIfRequired must follow to put it
    ''' back and show it.
    ''' </summary>
    Public Sub MoveFormToPrimaryMonitorIfRequired(ByRef frm As Form)
        'Move top left corner of selected form to top left corner of primary monitor if dpi is different
        'Can't change a form's Start position, else the window would end up with its top left corner centered on the primary monitor
        If frm Is Nothing Then Exit Sub
        Dim scr = Screen.PrimaryScreen
        Dim ScaleFactor As Single = 1
        If PrimaryMonitorDifferentScale(frm, ScaleFactor) Then
            frm.Hide()
            MoveToPrimaryMonitorPreviousLocation = frm.Location
            frm.Location = New Point(scr.WorkingArea.X, scr.WorkingArea.Y)
            MoveToPrimaryMonitor = True
        Else
            MoveToPrimaryMonitor = False
        End If
    End Sub
    
    Public Sub MoveFormFromPrimaryMonitorIfRequired(ByRef frm As Form)
        ' Restores the saved location, shows the form and clears the flag, so a second call does
        ' nothing.
        If MoveToPrimaryMonitor Then
            frm.Location = MoveToPrimaryMonitorPreviousLocation
            frm.Show()
            MoveToPrimaryMonitor = False
        End If
    End Sub
    
    Public Function GetAllFormsInProject() As List(Of Type)
        'Use by workaround functions to initialise all forms, to ensure form scalings do not change 
        'after a form is initially displayed (but only if a setting has been stored for that form)
        'The highest DPI seems to used be as the base, so if form settings are continually saved without initialisation,
        'then the window will get smaller until the form is initiated.
        'This is why only saving settings if they have been previously initialised was added in Version 6.2.1.0.
        'Return list of valid forms
        Dim lst As New List(Of Type)
        ' IsSubclassOf includes forms derived indirectly and excludes Form itself; every form type
        ' in this assembly is returned.
        Dim I As Type = GetType(Form)
        For Each t As Type In System.Reflection.Assembly.GetExecutingAssembly.GetTypes
            If t.IsSubclassOf(I) Then
                lst.Add(t)
            End If
        Next
        Return lst
    End Function
    
    ''' <summary>
    ''' Compares the effective DPI of the monitor nearest the form's centre with the primary
    ''' monitor's. For example, location (0,0) and size 800x600 give the centre (400,300). With one
    ''' screen it always returns True.
    ''' </summary>
    Public Function FormLocationDPIMatchesPrimary(ByVal FormLocation As Point, ByVal FormSize As Size) As Boolean
        'Low level function which returns true if location DPI matches primary monitor dpi
        '1. Establish Primary monitor DPI, and return True if only 1 monitor
        Dim locationcentre As New Point(FormLocation.X + FormSize.Width / 2, FormLocation.Y + FormSize.Height / 2)
        Dim PrimaryMonitorDpiX As UInt32 = 0
        Dim PrimaryMonitorDpiY As UInt32 = 0
        Dim FormMonitorDpiX As UInt32 = 0
        Dim FormMonitorDpiY As UInt32 = 0
        If Screen.AllScreens.Count > 1 Then
            For Each scrn As Screen In Screen.AllScreens
                If scrn.Primary Then
                    Dim monptr As IntPtr = MonitorFromPoint(New Point(scrn.Bounds.Left + 1, scrn.Bounds.Top + 1), MONITOR_DEFAULTTONEAREST)
                    Dim pResult = GetDpiForMonitor(monptr, MDT_EFFECTIVE_DPI, PrimaryMonitorDpiX, PrimaryMonitorDpiY)
                    Exit For
                End If
            Next
            Dim monptr2 As IntPtr = MonitorFromPoint(locationcentre, MONITOR_DEFAULTTONEAREST)
            Dim pResult2 = GetDpiForMonitor(monptr2, MDT_EFFECTIVE_DPI, FormMonitorDpiX, FormMonitorDpiY)
            If PrimaryMonitorDpiX = FormMonitorDpiX Then
                Return True
            Else
                Return False
            End If
        Else
            'It may apply older dpi settings to particular primary screen settings but if there is only 1 screen ignore.
            'Warning on change to settings can occur depending on Windows version.
            Return True
        End If
    End Function
    
    ''' <summary>
    ''' Restores a stored location and size when settings exist and their monitor has the primary's
    ''' DPI. Otherwise Windows chooses the location, except that a form set to CenterParent keeps
    ''' that when the parent's monitor DPI matches the primary's.
    ''' </summary>
    Public Sub ChangeStartUpPositionIfNecessary(ByVal frm As Form, ByVal parentfrm As Form)
        'If form settings not stored, then check primary dpi against form dpi.
        'set screen location to manual if dpi matches else set default (windows determined location) if scaling is different.
        Dim FormLocation As New Point
        Dim FormSize As New Size
        If AncestralSourcesGlobals.Opt.ReturnFormLocationSize(frm, FormLocation, FormSize) AndAlso FormLocationDPIMatchesPrimary(FormLocation, FormSize) Then
            frm.StartPosition = FormStartPosition.Manual
            frm.Location = FormLocation
            frm.Size = FormSize
        Else
            Dim ScaleFactor As Single = 1
            If PrimaryMonitorDifferentScale(parentfrm, ScaleFactor) Then
                frm.StartPosition = FormStartPosition.WindowsDefaultLocation
            Else
                If frm.StartPosition <> FormStartPosition.CenterParent Then frm.StartPosition = FormStartPosition.WindowsDefaultLocation
            End If
        End If
    End Sub
    
    <DllImport("user32.dll")>
    Private Function GetDpiForWindow(ByVal hWnd As IntPtr) As UInt32
        'Returns the current dpi for a control's window (Windows 10 or later only)
        'https://learn.microsoft.com/en-gb/windows/win32/api/winuser/nf-winuser-getdpiforwindow.
        
    End Function
    
    ''' <summary>
    ''' Window DPI when the control has a handle; otherwise 96, without forcing the handle to be
    ''' created.
    ''' </summary>
    Public Function GetDpi(ByVal c As Control) As Integer
        If c.IsHandleCreated Then
            Return GetDpiForWindow(c.Handle)
        Else : Return 96
        End If
    End Function
    
    ''' <summary>
    ''' Matches an RTF font-size control word with its digits; the lookahead requires a non-digit or
    ''' the end of text after them.
    ''' </summary>
    Private ReadOnly FsPattern As New Regex("\\fs\d+(?=\D|$)", RegexOptions.CultureInvariant)
    
    ''' <summary>
    ''' RTF font sizes are in half-points, so the point size is doubled: 11 gives "\fs22". Only the
    ''' first match is replaced, for example "{\rtf1\fs20 Hi}" with 12 gives "{\rtf1\fs24 Hi}". The
    ''' invariant culture keeps the digits plain in any locale.
    ''' </summary>
    Public Function ReplaceFirstRTFFs(ByVal rtf As String, ByVal fsValue As Integer) As String
        
        Dim replacement = "\fs" & CInt(fsValue * 2.0).ToString(Globalization.CultureInfo.InvariantCulture)
        ReplaceFirstRTFFs = FsPattern.Replace(rtf, replacement, 1)
    End Function
    
    Public Function UpdateImageForCurrentDpi(ByVal originalimage As Image, ByVal CurrentForm As System.Windows.Forms.Form) As Image
        'Return image scaled for current dpi
        If originalimage Is Nothing Then Return Nothing
        ' For example, at 144 DPI the fraction is 1.5 and a 16x16 image becomes 24x24; a Nothing
        ' image returns Nothing.
        Dim Fraction As Single = ScaleFractionCalculate(CurrentForm)
        Dim NewWidth = CInt(originalimage.Width * Fraction)
        Dim NewHeight = CInt(originalimage.Height * Fraction)
        Return New Bitmap(originalimage, NewWidth, NewHeight)
    End Function
    
    
#End Region
    
    Public Sub MoveMouseOverDefaultButtonIfRequired(ByVal thisform As Form)
        If SnapToDefaultEnabled Then
            Dim b As Control = thisform.AcceptButton
        
            If b IsNot Nothing Then
                ' Moves the pointer to the centre of the form's accept button, using integer
                ' halves of its size; nothing happens when the feature is off or there is no
                ' accept button.
                Cursor.Position = b.PointToScreen(New Point(b.Width \ 2, b.Height \ 2))
            End If
        End If
    End Sub
    
End Module
