''' <summary>
''' The source parts every entry shares: images, editing an existing source, repository, source
''' templates and auto text, driven through the main window on a small GEDCOM file of the test's own.
''' </summary>
Public Class SourcePartsTests

    Private Const Family As String =
        "0 HEAD|1 SOUR FAMILY_HISTORIAN|2 VERS 7.0.15|1 GEDC|2 VERS 5.5.1|2 FORM LINEAGE-LINKED|1 CHAR UTF-8|" &
        "0 @I1@ INDI|1 NAME John /Smith/|1 SEX M|1 BIRT|2 DATE 1840|1 CENS|2 DATE 3 APR 1881|2 PLAC Leeds, Yorkshire, England|" &
        "2 SOUR @S1@|3 PAGE RG11/4523 folio 12|1 FAMS @F1@|" &
        "0 @I2@ INDI|1 NAME Mary /Brown/|1 SEX F|1 BIRT|2 DATE 1845|1 FAMS @F1@|0 @F1@ FAM|1 HUSB @I1@|1 WIFE @I2@|" &
        "0 @S1@ SOUR|1 TITL 1881 Census: 12 High Street, Leeds|1 _TYPE Census|0 @R1@ REPO|1 NAME The National Archives|"

    ''' <summary>
    ''' Appended after Family, before the trailer: one _SRCT record holding six FDEF blocks. Only
    ''' PIECE and HEAD_OF_HOUSEHOLD carry CITN Y. The last block has neither TYPE nor CITN, and the
    ''' template test expects the tree to drop it.
    ''' </summary>
    Private Const Template As String =
        "0 @T1@ _SRCT|1 NAME Census Return|1 COLL Test Templates|1 CATG Census|1 SUBC UK|" &
        "1 FDEF|2 NAME Year|2 CODE YEAR|2 TYPE DT|2 CITN N|1 FDEF|2 NAME Place|2 CODE PLACE|2 TYPE PL|2 CITN N|" &
        "1 FDEF|2 NAME Repository|2 CODE REPOSITORY|2 TYPE RP|2 CITN N|1 FDEF|2 NAME Piece|2 CODE PIECE|2 TYPE TX|2 CITN Y|" &
        "1 FDEF|2 NAME Head of household|2 CODE HEAD_OF_HOUSEHOLD|2 TYPE NM|2 CITN Y|1 FDEF|2 NAME No type|2 CODE NOTYPE|"

    ''' <summary>
    ''' The method is looked up with Flags, so private handlers and instance methods of any
    ''' visibility are reached. A wrong name makes GetMethod return Nothing, and the call then fails
    ''' with a NullReferenceException rather than a clear message. Two Nothing arguments arrive as a
    ''' two-element Args array.
    ''' </summary>
    Private Shared Function Invoke(Owner As Object, Name As String, ParamArray Args() As Object) As Object
        Return Owner.GetType.GetMethod(Name, Flags).Invoke(Owner, Args)
    End Function

    ''' <summary>
    ''' The routines of the existing-source screen sit in a module the program keeps to itself.
    ''' </summary>
    Private Shared ReadOnly SourceEdit As Type = GetType(frmMain).Assembly.GetType("AncestralSources.modSourceEditRoutines")

    ''' <summary>
    ''' The module is static, so the target is Nothing. The Object result is converted to Boolean
    ''' implicitly on return.
    ''' </summary>
    Private Shared Function SaveSourceEditDataToTree() As Boolean
        Return SourceEdit.GetMethod("SaveSourceEditDataToTree").Invoke(Nothing, Nothing)
    End Function

    ''' <summary>
    ''' A 1911 census entry at Leeds with the given people added as the user does, with the list and
    ''' the Select button.
    ''' </summary>
    Private Shared Sub AddPeopleToCensus(Main As frmMain, ParamArray IDs() As Long)
        ' Once a year is selected, a later call keeps both the year and the place. Repeated calls
        ' therefore add people to the same 1911 Leeds entry.
        Dim Year As ComboBox = Member(Main, "DDLCensusYear")
        If Year.SelectedItem Is Nothing Then
            Year.SelectedItem = "1911"
            CType(Member(Member(Main, "ConPlaceAddress"), "TxtPlace"), TextBox).Text = "Leeds, Yorkshire, England"
        End If
        Dim People As ListBox = Member(Main, "lstAllIndividuals")
        ' With no IDs, only the year and place are set, so the entry has no people.
        For Each ID As Long In IDs
            People.SelectedIndex = ListboxFindValue(People, ID)
            CType(Member(Main, "CmdSelectIndividual"), Button).PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' A plain picture as a PNG, or as a JPEG carrying an EXIF Orientation tag.
    ''' </summary>
    Private Shared Function ImageFile(Name As String, Optional Orientation As Byte = 0) As String
        ' This is the same HOME/family folder that GedcomFile writes family.ged into. A name used
        ' twice overwrites the earlier picture.
        Dim FileName As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "family", Name)
        Directory.CreateDirectory(Path.GetDirectoryName(FileName))
        ' The bitmap is 40 wide by 20 high. After a 90° EXIF turn the viewer's width becomes 20,
        ' which is what the first test checks.
        Using Picture As New Drawing.Bitmap(40, 20), Stream As New MemoryStream
            ' An Orientation of 0 gives a PNG. Any other value gives a JPEG, which then gets the
            ' Orientation segment.
            Picture.Save(Stream, If(Orientation = 0, Drawing.Imaging.ImageFormat.Png, Drawing.Imaging.ImageFormat.Jpeg))
            Dim Bytes As New List(Of Byte)(Stream.ToArray)
            ' The insert point is 4 plus the big-endian length stored at bytes 4 and 5. That
            ' covers two bytes of SOI marker, two bytes of APP0 marker, and the segment length,
            ' which counts its own two bytes. For example, a length of 16 gives offset 20, the
            ' first byte after that segment.
            If Orientation > 0 Then
                ' An APP1 segment after the JFIF one: "Exif", a little-endian TIFF header and one
                ' entry, tag 0x0112 (Orientation) of type SHORT.
                Bytes.InsertRange(4 + Bytes(4) * 256 + Bytes(5), New Byte() {&HFF, &HE1, 0, 34, 69, 120, 105, 102, 0, 0,
                    73, 73, 42, 0, 8, 0, 0, 0, 1, 0, &H12, 1, 3, 0, 1, 0, 0, 0, Orientation, 0, 0, 0, 0, 0, 0, 0})
            End If
            File.WriteAllBytes(FileName, Bytes.ToArray)
        End Using
        Return FileName
    End Function

    ''' <summary>
    ''' In the open image viewer: the chosen file, its keywords and title option, then Save.
    ''' </summary>
    Private Shared Sub LinkImage(FileName As String, Keywords As String, Optional CustomTitle As String = "")
        ' The add click runs only when the viewer is not already adding. LinkImage can therefore
        ' be called for several images in a row without toggling that mode back.
        If Not CBool(Member(ImageForm, "AddingNewImage")) Then Invoke(ImageForm, "cmdAddImage_Click", Nothing, EventArgs.Empty)
        Invoke(ImageForm, "LoadANewImage", FileName)
        CType(Member(ImageForm, "txtKeywords"), TextBox).Text = Keywords
        If CustomTitle <> "" Then
            CType(Member(ImageForm, "RadTitleCustom"), RadioButton).Checked = True
            CType(Member(ImageForm, "TxtCustomTitle"), TextBox).Text = CustomTitle
        End If
        ' The Save button itself is passed as sender, as a real click would pass it.
        Invoke(ImageForm, "cmdSaveImage_Click", Member(ImageForm, "cmdSaveImage"), EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub ImagesOfACensusEntryAreSavedAsObjeRecordsLinkedToItsSource()
        Dim Main As frmMain = OpenMainWindow(Family)
        Try
            ' ID 1 is John, so the entry has one person before any image is linked.
            AddPeopleToCensus(Main, 1)
            ' This opens the image viewer that the shared ImageForm variable then refers to.
            ' LinkImage works only on that open form.
            Main.LnkImages_LinkClicked(Nothing, Nothing)
            LinkImage(ImageFile("page1.png"), "Census1911, Document")

            ' The JPEG is stored on its side with Orientation 6: the viewer shows it turned upright,
            ' also once Mono's own loading of the file has finished.
            LinkImage(ImageFile("page2.jpg", 6), "Census1911")
            Dim Picture As clsASPictureBox = Member(ImageForm, "PicOriginal")
            ' About 400 ms of message pumping lets the viewer finish loading and rotating the JPEG
            ' before the picture is inspected.
            For Wait As Integer = 1 To 20 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
            Assert.True(Picture.ExifRotated)
            Assert.Equal(20, Picture.Image.Width)
            ' Both images are held in the program's image list until the entry is saved.
            Assert.Equal(2, ASImages.ImageCount)
            ' The viewer is closed before the save, so the save works only from the held image
            ' list.
            ImageForm.Close()

            Dim Done As Boolean
            ' Any message box the save raises is answered OK. Done captures the save's result.
            AnswerMessageBoxes(Sub() Done = SaveCensusDataToTree(RTFModeOn))
            Assert.True(Done)
            Dim Gedcom As String = Saved()
            ' The first image becomes @O1@ with its keywords. Its _DATE is the 1911 census date,
            ' not a fact date, because this is a new census entry.
            Assert.Matches("0 @O1@ OBJE\n1 FILE .*page1\.png\n2 FORM png\n2 TITL .+\n1 _DATE 2 APR 1911\n1 _KEYS Census1911, Document\n", Gedcom)
            Assert.Matches("0 @O2@ OBJE\n1 FILE .*page2\.jpg\n2 FORM jpeg\n", Gedcom)
            ' Any level 1 to 3 lines may come before the links. The two OBJE links follow in the
            ' order the images were added, and the first carries _SEQ 1.
            Assert.Matches("0 @S2@ SOUR\n(1 .*\n|2 .*\n|3 .*\n)*1 OBJE @O1@\n2 _SEQ 1\n1 OBJE @O2@\n", Gedcom)
        Finally
            CloseMainWindow(Main)
        End Try
    End Sub

    <Fact>
    Public Sub AnImageAddedToAnExistingSourceIsLinkedToItOnSave()
        ' Mary's custom event without a TYPE line cites the source too.
        Dim Main As frmMain = OpenMainWindow(Family.Replace("1 FAMS @F1@|0 @F1@", "1 EVEN|2 SOUR @S1@|1 FAMS @F1@|0 @F1@"))
        Try
            ' This switches the main window to editing an existing source. Message boxes shown on
            ' the switch are answered OK.
            AnswerMessageBoxes(Sub() CType(Member(Main, "tsbAddImagesToExistingSource"), ToolStripButton).PerformClick())
            Dim Types As ComboBox = Member(Main, "ddlEditSourceType")
            ' Choosing the type fills the source list with sources of that _TYPE. Here that is
            ' only @S1@, shown with its numeric ID.
            Types.SelectedIndex = Types.FindStringExact("Census")
            Dim Sources As ComboBox = Member(Main, "ddlEditSourceList")
            Assert.Equal("1881 Census: 12 High Street, Leeds [ID: 1]", Sources.Text)

            ' The census of the source is asked for, the one of its facts' date offered first.
            Dim Offered As clsCensus = Nothing
            ' Opening images on an existing census source first raises the census picker.
            ' WithDialog hands it over so its preselected census can be read before OK.
            WithDialog(Of frmCensusPicker)(Sub() Main.LnkImages_LinkClicked(Nothing, Nothing),
                                           Sub(Picker)
                                               Offered = CType(Member(Picker, "ddlCensus"), ComboBox).SelectedItem
                                               CType(Member(Picker, "cmdOK"), Button).PerformClick()
                                           End Sub)
            ' The null-conditional makes an empty selection fail this assertion rather than throw.
            Assert.Equal("1881", Offered?.Year)
            ' The edit module's SourceEditInformation is read by reflection. Its FactDate comes
            ' from John's CENS fact, which cites @S1@.
            Assert.Equal("3 APR 1881", Member(SourceEdit.GetField("SourceEditInformation").GetValue(Nothing), "FactDate"))

            LinkImage(ImageFile("page3.png"), "Census1881", "Census 1881 page 3")
            ImageForm.Close()
            Dim Done As Boolean
            AnswerMessageBoxes(Sub() Done = SaveSourceEditDataToTree())
            Assert.True(Done)
            Dim Gedcom As String = Saved()
            ' With a custom title, TITL is that title. _DATE is the fact date 3 APR 1881, not a
            ' census-wide date.
            Assert.Matches("0 @O1@ OBJE\n1 FILE .*page3\.png\n2 FORM png\n2 TITL Census 1881 page 3\n1 _DATE 3 APR 1881\n1 _KEYS Census1881\n", Gedcom)
            ' The OBJE link goes straight after @S1@'s existing lines.
            Assert.Matches("0 @S1@ SOUR\n1 TITL 1881 Census: 12 High Street, Leeds\n1 _TYPE Census\n1 OBJE @O1@\n", Gedcom)
        Finally
            CloseMainWindow(Main)
        End Try
    End Sub

    <Fact>
    Public Sub AnImageIsLinkedToAnExistingSourceAlsoWhenAFilterWasChosenBeforeTheSave()
        Dim Main As frmMain = OpenMainWindow(Family)
        Try
            AnswerMessageBoxes(Sub() CType(Member(Main, "tsbAddImagesToExistingSource"), ToolStripButton).PerformClick())
            Dim Types As ComboBox = Member(Main, "ddlEditSourceType")
            Types.SelectedIndex = Types.FindStringExact("Census")
            ' OK is pressed with whatever census the picker offers.
            WithDialog(Of frmCensusPicker)(Sub() Main.LnkImages_LinkClicked(Nothing, Nothing),
                                           Sub(Picker) CType(Member(Picker, "cmdOK"), Button).PerformClick())
            LinkImage(ImageFile("page3.png"), "Census1881", "Census 1881 page 3")
            ImageForm.Close()
            ' The place filter redraws the list of citations.
            CType(Member(Main, "ddlEditFilterPlace"), ComboBox).SelectedIndex = 1
            Dim Done As Boolean
            AnswerMessageBoxes(Sub() Done = SaveSourceEditDataToTree())
            Assert.True(Done)
            ' The image link must survive that rebuild.
            Assert.Matches("0 @S1@ SOUR\n1 TITL 1881 Census: 12 High Street, Leeds\n1 _TYPE Census\n1 OBJE @O1@\n", Saved())
        Finally
            CloseMainWindow(Main)
        End Try
    End Sub

    <Fact>
    Public Sub SavingAnExistingSourceNeedsATypeASourceAndAnImage()
        Dim Main As frmMain = OpenMainWindow(Family)
        Try
            AnswerMessageBoxes(Sub() CType(Member(Main, "tsbAddImagesToExistingSource"), ToolStripButton).PerformClick())
            ' This snapshot lets the end of the test prove that no failed save touched the file.
            Dim Before As String = Saved()
            Dim Results As New List(Of Boolean)
            ' All three saves run inside one AnswerMessageBoxes call, so their messages are
            ' collected in order.
            Dim Messages As List(Of String) = AnswerMessageBoxes(
                Sub()
                    ' The first save has nothing chosen: no type, no source and no image.
                    Results.Add(SaveSourceEditDataToTree())
                    Dim Types As ComboBox = Member(Main, "ddlEditSourceType")
                    Types.SelectedIndex = Types.FindStringExact("Census")
                    ' Dropping the chosen source clears the screen rather than failing.
                    CType(Member(Main, "ddlEditSourceList"), ComboBox).SelectedIndex = -1
                    Results.Add(SaveSourceEditDataToTree())
                    ' Index 1 selects a source but leaves it without an image.
                    CType(Member(Main, "ddlEditSourceList"), ComboBox).SelectedIndex = 1
                    Results.Add(SaveSourceEditDataToTree())
                End Sub)
            Assert.Equal({False, False, False}, Results)
            ' Each refused save shows one message. The wording narrows to whatever is still
            ' missing once a type, then a source, is chosen.
            Assert.Equal({"You must select a source type, a source and link at least one image before saving",
                          "You must select a source and link at least one image before saving",
                          "You must select at least one image to link to this entry before saving"}, Messages)
            Assert.Equal(Before, Saved())
        Finally
            CloseMainWindow(Main)
        End Try
    End Sub

    <Fact>
    Public Sub ARepositoryChosenForANewSourceIsLinkedToItOnSave()
        Dim Main As frmMain = OpenMainWindow(Family)
        Try
            AddPeopleToCensus(Main, 1)
            ' A new repository needs a name: OK without one is refused.
            Dim Messages As List(Of String) = WithDialog(Of frmRepository)(
                Sub() Main.lnkRepository_LinkClicked(Nothing, Nothing),
                Sub(Dialog)
                    ' OK is pressed first with the name empty, which must be refused. The name and
                    ' address are filled and OK is pressed again only after that.
                    CType(Member(Dialog, "RadNew"), RadioButton).Checked = True
                    Invoke(Dialog, "cmdOK_Click", Nothing, EventArgs.Empty)
                    CType(Member(Dialog, "txtName"), TextBox).Text = "Leeds Local Studies Library"
                    CType(Member(Dialog, "txtAddress"), TextBox).Text = "Central Library, Leeds"
                    Invoke(Dialog, "cmdOK_Click", Nothing, EventArgs.Empty)
                End Sub)
            ' The refusal is the only message box, so the second OK is accepted.
            Assert.Equal({"You must enter at least a name for the repository."}, Messages)
            ' The link label shows the chosen repository's name.
            Assert.Equal("Leeds Local Studies Library", CType(Member(Main, "lnkRepository"), LinkLabel).Text)

            Dim Done As Boolean
            AnswerMessageBoxes(Sub() Done = SaveCensusDataToTree(RTFModeOn))
            Assert.True(Done)
            Dim Gedcom As String = Saved()
            ' @R1@ already exists, so the new repository becomes @R2@. It is the first line under
            ' the new source @S2@.
            Assert.Matches("0 @S2@ SOUR\n1 REPO @R2@\n", Gedcom)
            Assert.Contains("0 @R2@ REPO" & vbLf & "1 NAME Leeds Local Studies Library" & vbLf & "1 ADDR Central Library, Leeds" & vbLf, Gedcom)
        Finally
            CloseMainWindow(Main)
        End Try
    End Sub

    <Fact>
    Public Sub ATemplatedSourceIsSavedWithTheFieldsOfTheTemplateDialog()
        ' A template set up in the template editor for census entries, as the settings file keeps it.
        Dim Main As frmMain = OpenMainWindow(Family & Template, Settings:=
            Sub()
                ' This runs before OpenMainWindow saves the options, so frmMain_Load sees
                ' templated sources switched on.
                Opt.SetBooleanValue("TemplatedSources", True)
                ' The settings folder may be stored with backslashes, which are turned into
                ' slashes before the XML file name is joined on. The entry is matched to @T1@ by
                ' collection and name. Its auto text puts the year, place, reference and key
                ' person into the fields.
                File.WriteAllText(Opt.GetStringValue("Settings Folder", "00").Replace("\", "/") & "/SourceTemplate.xml",
                    "<?xml version=""1.0"" encoding=""utf-8""?><SourceTemplate Version=""8.0.5"">" &
                    "<Entry SourceType=""01"" Collection=""Test Templates"" Name=""Census Return"" Category=""Census"" SubCategory=""UK"">" &
                    "<Modified>1</Modified><ASField Code=""YEAR"">{YEAR}</ASField><ASField Code=""PLACE"">{PLACE}</ASField>" &
                    "<ASField Code=""REPOSITORY"" RetainValue=""1""></ASField><ASField Code=""PIECE"">{REF}</ASField>" &
                    "<ASField Code=""HEAD_OF_HOUSEHOLD"">{KEYPERSON}</ASField></Entry></SourceTemplate>")
            End Sub)
        Try
            AddPeopleToCensus(Main, 1)
            Dim Shown As New Dictionary(Of String, String)
            WithDialog(Of frmSourceTemplate)(
                Sub() Invoke(Main, "lnkSourceTemplate_LinkClicked", Nothing, Nothing),
                Sub(Dialog)
                    ' The shown text of every field is collected by code. A duplicate code would
                    ' make Add throw.
                    For Each Field As ASSourceField In CType(Member(Dialog, "PafFields"), Panel).Controls.OfType(Of ASSourceField)
                        Shown.Add(Field.Code, CType(Member(Field, "txtFieldValue"), TextBox).Text)
                    Next
                    ' First throws if no PIECE field is shown, which fails the test inside the
                    ' dialog.
                    Dim Piece As ASSourceField = CType(Member(Dialog, "PafFields"), Panel).Controls.OfType(Of ASSourceField).First(Function(Field) Field.Code = "PIECE")
                    CType(Member(Piece, "txtFieldValue"), TextBox).Text = "RG14/27123"
                    CType(Member(Dialog, "cmdOK"), Button).PerformClick()
                End Sub)
            Assert.Equal("1911", Shown("YEAR"))
            Assert.Equal("Leeds, Yorkshire, England", Shown("PLACE"))
            Assert.Equal("John Smith", Shown("HEAD_OF_HOUSEHOLD"))
            Assert.True(SourceTemplateToAdd.DataSaved)

            Dim Done As Boolean
            AnswerMessageBoxes(Sub() Done = SaveCensusDataToTree(RTFModeOn))
            Assert.True(Done)
            Dim Gedcom As String = Saved()
            ' Field values are saved with a type-code prefix: YEAR becomes DT-YEAR with a DATE
            ' line, and PLACE becomes PL-PLACE with a PLAC line. These non-citation fields go at
            ' level 1 of the source.
            Assert.Contains("1 _SRCT @T1@" & vbLf & "1 _FIELD DT-YEAR" & vbLf & "2 DATE 1911" & vbLf & "1 _FIELD PL-PLACE" & vbLf & "2 PLAC Leeds, Yorkshire, England" & vbLf, Gedcom)
            ' The CITN Y fields go under the citation at level 3. The key person is written in
            ' GEDCOM name form, John /Smith/.
            Assert.Contains("2 SOUR @S2@" & vbLf & "3 _FIELD TX-PIECE" & vbLf & "4 TEXT RG14/27123" & vbLf & "3 _FIELD NM-HEAD_OF_HOUSEHOLD" & vbLf & "4 NAME John /Smith/" & vbLf, Gedcom)

            ' In the editor of the template, each function of the Functions menu goes in at the caret
            ' of the field last left.
            RunMenu(Of frmSourceTemplateEditor)(Main, "menSourceTemplateEditor_Click",
                Sub(Editor)
                    ' The editor shows ASSourceTemplateField controls, not the ASSourceField
                    ' controls of the entry dialog.
                    Dim Piece As TextBox = Member(CType(Member(Editor, "PafFields"), Panel).Controls.OfType(Of ASSourceTemplateField).First(Function(Field) Field.Code = "PIECE"), "txtFieldValue")
                    Piece.Text = ""
                    ' Control.OnLostFocus is protected, so it is invoked by reflection. This makes
                    ' the editor record PIECE as the field last left, with the caret in an empty
                    ' text.
                    GetType(Control).GetMethod("OnLostFocus", Flags).Invoke(Piece, {EventArgs.Empty})
                    ' The order matters: each insertion lands at the caret after the previous one.
                    ' The expected text is their concatenation in this order.
                    For Each Item As String In {"mnuFunctionMin", "mnuFunctionMax", "mnuFunctionSet", "mnuFunctionGet", "mnuFunctionLoopRecords", "mnuFunctionCommaindex"}
                        Click(Editor, Item)
                    Next
                    Assert.Equal("=MIN[%]=MAX[%]=SET[%]=GET[]=LOOP[%%%]=COMMAINDEX[%]", Piece.Text)
                End Sub)
        Finally
            CloseMainWindow(Main)
        End Try
    End Sub

    <Fact>
    Public Sub AutoTextFillsTheSourceTextAndTitleAndFollowsThePeopleAdded()
        Dim Main As frmMain = OpenMainWindow(Family)
        Try
            ' With no IDs, only the year and place are set. The title then names no person and
            ' shows [No Name].
            AddPeopleToCensus(Main)
            Dim Title As TextBox = Member(Main, "TxtTitle")
            Assert.Equal("Census 1911 Leeds, Yorkshire, England RG14 ([No Name])", Title.Text)
            ' Adding John updates the title at once, because the title follows the people list.
            AddPeopleToCensus(Main, 1)
            Assert.Equal("Census 1911 Leeds, Yorkshire, England RG14 (John Smith)", Title.Text)

            ' This picks the plain-text Default from the template menu. Any message box is
            ' answered OK.
            AnswerMessageBoxes(Sub() ChooseAutoText(Main))
            Dim Text As String = Main.GetSourceText
            Assert.Contains("1911 Census, UK", Text)
            Assert.Contains("Reference: RG14", Text)
            Assert.DoesNotContain("Mary", Text)

            ' Auto text stays on, so the text follows the next person added.
            AddPeopleToCensus(Main, 2)
            ' Adding Mary after auto text was chosen regenerates the text, so it differs from the
            ' earlier snapshot.
            Assert.NotEqual(Text, Main.GetSourceText)
            Assert.Contains("Mary Smith,Wife,65,F", Main.GetSourceText)
        Finally
            CloseMainWindow(Main)
        End Try
    End Sub

    <Fact>
    Public Sub TheSourceTemplateOfTheFileGivesFieldsAndDefaultAutoText()
        ' No window is opened here. Only the options, auto text and census settings are created.
        LoadStartUpObjects()
        GL = New clsGEDCOMTree
        ' ReadFile returns True when the family and template records load.
        Assert.True(GL.ReadFile(GedcomFile(Family & Template)))

        ' A field definition without a type is not a field; the citation flag is only "Y".
        Dim Record As clsSourceTemplate = GL.GetSourceTemplateRecord(1, False)
        ' NOTYPE is missing because its block has no TYPE line.
        Assert.Equal({"YEAR", "PLACE", "REPOSITORY", "PIECE", "HEAD_OF_HOUSEHOLD"}, Record.fields.Select(Function(Field) Field.Code))
        ' Only PIECE and HEAD_OF_HOUSEHOLD have CITN Y, so only they are citation fields.
        Assert.Equal({False, False, False, True, True}, Record.fields.Select(Function(Field) Field.Citation))
        Assert.True(GL.sourcetemplatesWithCitationFields.ContainsKey(1))
        ' Asked with True for template 1, the record comes back with no fields.
        Assert.Empty(GL.GetSourceTemplateRecord(1, True).fields)
        ' There is no @T2@ in the file, so the lookup returns Nothing.
        Assert.Null(GL.GetSourceTemplateRecord(2, False))

        ' The auto text a new template field starts with depends on its type, code and entry type.
        Assert.Equal({"{YEAR}", "{PLACE}", "{REPO}", "", "{KEYPERSON}"}, Record.fields.Select(Function(Field) Field.DefaultValue("01")))
        Dim Second As New clsSourceTemplate.clsFieldDefinition("Spouse", "principal_2", "NM", "", False)
        ' A name field coded principal_2 gets {SPOUSE} for entry type "03" but nothing for "01".
        Assert.Equal("{SPOUSE}", Second.DefaultValue("03"))
        Assert.Equal("", Second.DefaultValue("01"))
        ' The lower-case "nm" is not recognised, so type codes are matched case-sensitively and
        ' fall back to Other.
        Assert.Equal(clsSourceTemplate.stFieldType.Other, New clsSourceTemplate.clsFieldDefinition("X", "X", "nm", "", False).Type)
    End Sub

    <Fact>
    Public Sub AnImageAlreadyChosenOrLinkedIsRefusedAndABlankNewNameStopsTheSave()
        LoadStartUpObjects()
        ' The picture file exists before the GEDCOM that links it is read.
        Dim Linked As String = ImageFile("linked.png")
        GL = New clsGEDCOMTree
        ' An OBJE record already points at Linked.
        GL.ReadFile(GedcomFile(Family & "0 @O1@ OBJE|1 FILE " & Linked & "|2 FORM png|"))
        ASImages = New clsImages
        BMDFunctions = New clsBMD

        ' A file already named in an OBJE record is refused with this message.
        Assert.Equal("This image is already linked in the GEDCOM file and so can't be added again", ASImages.AddEditNewImage(True, Linked, Nothing, False, 4, "", "", "Title"))
        ' Renaming to a title of only spaces leaves no file name.
        Dim Renamed As String = ImageFile("renamed.png")
        ' A title of only spaces still lets the image be chosen: the empty string means no
        ' refusal.
        Assert.Equal("", ASImages.AddEditNewImage(True, Renamed, Nothing, True, 4, "", "", "   "))
        ' Choosing the same file again is refused as a duplicate.
        Assert.Equal("This image has already been selected and so can't be added again", ASImages.AddEditNewImage(True, Renamed, Nothing, False, 4, "", "", "Title"))

        Dim Done As Boolean = True
        ' Done starts True, so the next assertion proves that SaveImageInformation itself returned
        ' False.
        Dim Messages As List(Of String) = AnswerMessageBoxes(Sub() Done = SaveImageInformation(ASImages, "01"))
        Assert.False(Done)
        Assert.Equal({"The image file '" & Renamed & "' can't be renamed as the chosen title is blank. Please fix this issue before trying to save this record."}, Messages)
        ' The refused save leaves the file where it was.
        Assert.True(File.Exists(Renamed))
        ' The image was given no OBJE record, so its ObjectID stays -1.
        Assert.Equal(-1L, ASImages.GetImageDetails(0).ObjectID)
    End Sub

End Class
