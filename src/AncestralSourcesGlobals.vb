Option Strict On
Option Explicit On
Option Infer Off
Public Module AncestralSourcesGlobals

#Region "Option Types and Main Objects"

    ''' <summary>
    ''' These codes are passed to Opt as the second argument, so changing a value changes which
    ''' stored settings are read and written. They are not declared in numeric order: Death is 04,
    ''' Burial 05 and Birth 06.
    ''' </summary>
    Public Const OptGeneral As String = "00"
    Public Const OptCensus As String = "01"
    Public Const OptBaptism As String = "02"
    Public Const OptMarriage As String = "03"
    Public Const OptBirth As String = "06"
    Public Const OptBurial As String = "05"
    Public Const OptDeath As String = "04"
    Public Const OptProbate As String = "07"
    Public Const OptMI As String = "08"
    Public Const OptEdit As String = "10"

    Public AncestralSourcesVersion As String
    Public GL As clsGEDCOMTree
    Public Opt As clsOptions
    Public ASImages As clsImages
    Public CensusSettings As clsCensusSettings
    ''' <summary>
    ''' The colour scheme currently in use
    ''' </summary>
    Public ColourSchemeCurrent As clsColourScheme

#End Region

#Region "Program Start"

    <STAThread>
    Public Sub Main()
        ' Both calls must come before any window or control is created, otherwise
        ' SetCompatibleTextRenderingDefault throws an InvalidOperationException.
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(My.Forms.frmMain)
    End Sub

#End Region

#Region "Colour Scheme Functions"

    ''' <summary>
    ''' The Colour Scheme Defined By The User
    ''' </summary>
    Public Class clsColourScheme
        Public Title As String
        Public ColourForm As Color
        Public ColourPanel As Color
        Public ColourSubPanel As Color
        Public ColourText As Color
        Public ColourTextList As Color
        Public ColourTextListText As Color
        Public ColourLink As Color
        Public ColourTextListPaleText As Color
        ''' <summary>
        ''' These initial values hold for any field a constructor does not set.
        ''' </summary>
        Public FlatStyle As Boolean = False
        Public ColourDataGridCellBackground As Color = Color.White
        Public ColourDataGridCellText As Color = Color.Black
        Public ColourDataGridRowHighlight As Color = Color.Yellow
        Public ColourTextTreeMale As Color = Color.Blue
        Public ColourTextTreeFemale As Color = Color.Red
        Public RichTextDarkMode As Boolean = False
        Public ColourRTFBackGround As Color = Color.White
        Public ColourDisabled As Color = Color.Gray
        Public ColourButtonText As Color = System.Drawing.SystemColors.ControlText
        Public ColourButtonBackGround As Color = System.Drawing.SystemColors.Control
        Public ButtonStyle As Integer = 0
        Public ComboBorder As Boolean = True
        Public ComboBorderHighlight As Boolean = True

        ''' <summary>
        ''' create current colour scheme from settings file.
        ''' </summary>
        Public Sub New()
            ' Opt must be assigned before this runs. Only these eight colours are read, Title
            ' stays Nothing and every other field keeps its declared default. Values are the
            ' signed ARGB integers that SaveToSettings writes with ToArgb.
            ColourForm = Color.FromArgb(Opt.GetIntegerValue("ColourForm", OptGeneral))
            ColourPanel = Color.FromArgb(Opt.GetIntegerValue("ColourPanel", OptGeneral))
            ColourSubPanel = Color.FromArgb(Opt.GetIntegerValue("ColourSubPanel", OptGeneral))
            ColourText = Color.FromArgb(Opt.GetIntegerValue("ColourText", OptGeneral))
            ColourTextList = Color.FromArgb(Opt.GetIntegerValue("ColourTextList", OptGeneral))
            ColourTextListText = Color.FromArgb(Opt.GetIntegerValue("ColourTextListText", OptGeneral))
            ColourLink = Color.FromArgb(Opt.GetIntegerValue("ColourLink", OptGeneral))
            ColourTextListPaleText = Color.FromArgb(Opt.GetIntegerValue("ColourTextListPaleText", OptGeneral))
        End Sub

        ''' <summary>
        '''  create current colour scheme from variables.
        ''' </summary>
        ''' <param name="_Title"></param>
        ''' <param name="_ColourForm"></param>
        ''' <param name="_ColourPanel"></param>
        ''' <param name="_ColourSubPanel"></param>
        ''' <param name="_ColourText"></param>
        ''' <param name="_ColourTextList"></param>
        ''' <param name="_ColourTextListText"></param>
        ''' <param name="_ColourLink"></param>
        ''' <param name="_ColourTextListPaleText"></param>
        ''' <remarks></remarks>
        Public Sub New(_Title As String, _ColourForm As Long, _ColourPanel As Long, _ColourSubPanel As Long, _ColourText As Long, _ColourTextList As Long, _ColourTextListText As Long, _ColourLink As Long, _ColourTextListPaleText As Long, _ColourDataGridCellBackground As Long, _ColourDataGridCellText As Long, _ColourDataGridRowHighlight As Long, _ColourDisabled As Long, _ColourTextTreeMale As Long, _ColourTextTreeFemale As Long, _ColourButtonText As Long, _ColourButtonBackGround As Long, _ButtonStyle As Integer, _FlatStyle As Boolean, _ComboBorder As Boolean, _ComboBorderHighlight As Boolean)
            Title = _Title
            ' CInt throws an OverflowException for any value outside the Integer range, so callers
            ' must pass signed ARGB values. Opaque white is -1, not 4294967295. FromArgb takes
            ' alpha from the top byte, so &HFF0000 with no alpha byte gives a fully transparent
            ' red.
            ColourForm = Color.FromArgb(CInt(_ColourForm))
            ColourPanel = Color.FromArgb(CInt(_ColourPanel))
            ColourSubPanel = Color.FromArgb(CInt(_ColourSubPanel))
            ColourText = Color.FromArgb(CInt(_ColourText))
            ColourTextList = Color.FromArgb(CInt(_ColourTextList))
            ColourTextListText = Color.FromArgb(CInt(_ColourTextListText))
            ColourLink = Color.FromArgb(CInt(_ColourLink))
            ColourTextListPaleText = Color.FromArgb(CInt(_ColourTextListPaleText))
            ColourDataGridCellBackground = Color.FromArgb(CInt(_ColourDataGridCellBackground))
            ColourDataGridCellText = Color.FromArgb(CInt(_ColourDataGridCellText))
            ColourDataGridRowHighlight = Color.FromArgb(CInt(_ColourDataGridRowHighlight))
            ColourDisabled = Color.FromArgb(CInt(_ColourDisabled))
            ColourTextTreeMale = Color.FromArgb(CInt(_ColourTextTreeMale))
            ColourTextTreeFemale = Color.FromArgb(CInt(_ColourTextTreeFemale))
            ColourButtonText = Color.FromArgb(CInt(_ColourButtonText))
            ButtonStyle = _ButtonStyle
            ' The background colour argument only applies when ButtonStyle is 2. Any other style
            ' uses the system control colour whatever was passed.
            If ButtonStyle = 2 Then
                ColourButtonBackGround = Color.FromArgb(CInt(_ColourButtonBackGround))
            Else
                ColourButtonBackGround = System.Drawing.SystemColors.Control
            End If
            FlatStyle = _FlatStyle
            ' These two are always reset here rather than taken from the caller.
            ColourRTFBackGround = Color.WhiteSmoke
            RichTextDarkMode = False
            ComboBorder = _ComboBorder
            ComboBorderHighlight = _ComboBorderHighlight
        End Sub

        ''' <summary>
        ''' duplicate current color scheme
        ''' </summary>
        ''' <param name="Duplicate"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Duplicate As clsColourScheme)
            ' ColourRTFBackGround and RichTextDarkMode are not copied and keep their field
            ' defaults of White and False.
            Title = "Custom"
            ColourForm = Duplicate.ColourForm
            ColourPanel = Duplicate.ColourPanel
            ColourSubPanel = Duplicate.ColourSubPanel
            ColourText = Duplicate.ColourText
            ColourTextList = Duplicate.ColourTextList
            ColourTextListText = Duplicate.ColourTextListText
            ColourLink = Duplicate.ColourLink
            ColourTextListPaleText = Duplicate.ColourTextListPaleText
            ColourDataGridCellBackground = Duplicate.ColourDataGridCellBackground
            ColourDataGridCellText = Duplicate.ColourDataGridCellText
            ColourDataGridRowHighlight = Duplicate.ColourDataGridRowHighlight
            ColourDisabled = Duplicate.ColourDisabled
            ColourTextTreeMale = Duplicate.ColourTextTreeMale
            ColourTextTreeFemale = Duplicate.ColourTextTreeFemale
            ColourButtonText = Duplicate.ColourButtonText
            ColourButtonBackGround = Duplicate.ColourButtonBackGround
            FlatStyle = Duplicate.FlatStyle
            ButtonStyle = Duplicate.ButtonStyle
            ComboBorder = Duplicate.ComboBorder
            ComboBorderHighlight = Duplicate.ComboBorderHighlight
        End Sub

        ''' <summary>
        ''' compare color schemes.
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim info As clsColourScheme = TryCast(obj, clsColourScheme)
            If info IsNot Nothing Then
                ' Title, ColourRTFBackGround and RichTextDarkMode are left out, so a "Custom" copy
                ' made by the duplicating constructor still equals its source. Color equality also
                ' compares the colour's name, so Color.White and Color.FromArgb(-1) are unequal
                ' even though both are opaque white.
                If info.ColourForm = ColourForm And info.ColourPanel = ColourPanel And info.ColourSubPanel = ColourSubPanel And info.ColourText = ColourText And info.ColourTextList = ColourTextList And info.ColourTextListText = ColourTextListText And info.ColourLink = ColourLink And info.ColourTextListPaleText = ColourTextListPaleText And info.FlatStyle = FlatStyle And info.ColourDataGridCellBackground = ColourDataGridCellBackground And info.ColourDataGridCellText = ColourDataGridCellText And info.ColourDataGridRowHighlight = ColourDataGridRowHighlight And info.ColourTextTreeMale = ColourTextTreeMale And info.ColourTextTreeFemale = ColourTextTreeFemale And info.ColourDisabled = ColourDisabled And info.ColourButtonText = ColourButtonText And info.ColourButtonBackGround = ColourButtonBackGround And info.ButtonStyle = ButtonStyle And info.ComboBorder = ComboBorder And info.ComboBorderHighlight = ComboBorderHighlight Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' add colour scheme to settings file.
        ''' </summary>
        ''' <param name="opt">options</param>
        ''' <remarks></remarks>
        Public Sub SaveToSettings(ByVal opt As clsOptions)
            ' The theme name is saved under ColourThemeName, which the settings constructor does
            ' not read back. The first eight colour keys match the ones that constructor reads.
            opt.SetStringValue("ColourThemeName", Title, OptGeneral, True, True)
            opt.SetIntegerValue("ColourForm", ColourForm.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourPanel", ColourPanel.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourSubPanel", ColourSubPanel.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourText", ColourText.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourTextList", ColourTextList.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourTextListText", ColourTextListText.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourLink", ColourLink.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourTextListPaleText", ColourTextListPaleText.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourDataGridCellBackground", ColourDataGridCellBackground.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourDataGridCellText", ColourDataGridCellText.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourDataGridRowHighlight", ColourDataGridRowHighlight.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourDisabled", ColourDisabled.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourTextTreeMale", ColourTextTreeMale.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourTextTreeFemale", ColourTextTreeFemale.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourButtonText", ColourButtonText.ToArgb(), OptGeneral, True, True)
            opt.SetIntegerValue("ColourButtonBackground", ColourButtonBackGround.ToArgb(), OptGeneral, True, True)
            opt.SetBooleanValue("FlatStyle", FlatStyle, OptGeneral, True, True)
            opt.SetIntegerValue("ButtonStyle", ButtonStyle, OptGeneral, True, True)
            opt.SetBooleanValue("ComboBorder", ComboBorder, OptGeneral, True, True)
            opt.SetBooleanValue("ComboBorderHighlight", ComboBorderHighlight, OptGeneral, True, True)
        End Sub

        Public Overrides Function ToString() As String
            Return Title
        End Function

        Public Shared Operator =(ByVal Colour1 As clsColourScheme, ByVal Colour2 As clsColourScheme) As Boolean
            ' Colour1 must not be Nothing, since Equals is called on it. Nothing on the right
            ' gives False for = and True for <>.
            Return Colour1.Equals(Colour2)

        End Operator
        Public Shared Operator <>(ByVal Colour1 As clsColourScheme, ByVal Colour2 As clsColourScheme) As Boolean
            Return Not Colour1.Equals(Colour2)

        End Operator
    End Class
#End Region

#Region "Command line arguments"

    ''' <summary>
    ''' Manage the Command Line Arguments
    ''' </summary>
    ''' <remarks></remarks>
    Public CommandLineArguments As New CommandLineArgumentClass

    ''' <summary>
    ''' The Command Line Arguments
    ''' </summary>
    Public Class CommandLineArgumentClass
        Private _File As String = ""
        Public SourceType As String = ""
        Private _IDStr As String = ""
        Public CloseAfterSave As Boolean = False
        Public Failed As Boolean = False
        Private _SourceID As String = ""

        Private Sub SetFilePath(ByVal f As String)
            _File = f
        End Sub
        Private Sub SetSourceType(ByVal st As String)
            ' Matching ignores case and the first match wins. "probate" and "general" are not
            ' accepted even though codes exist for them.
            If st.ToLower = "baptism" Then
                SourceType = OptBaptism
                Exit Sub
            End If
            If st.ToLower = "census" Then
                SourceType = OptCensus
                Exit Sub
            End If
            If st.ToLower = "marriage" Then
                SourceType = OptMarriage
                Exit Sub
            End If
            If st.ToLower = "images" Then
                SourceType = OptEdit
                Exit Sub
            End If
            If st.ToLower = "burial" Then
                SourceType = OptBurial
                Exit Sub
            End If
            If st.ToLower = "death" Then
                SourceType = OptDeath
                Exit Sub
            End If
            If st.ToLower = "birth" Then
                SourceType = OptBirth
                Exit Sub
            End If
            If st.ToLower = "mi" Then
                SourceType = OptMI
                Exit Sub
            End If
            ASMessageBox("The source type specified in the command line argument '" & st & "' is not valid. Only CENSUS, BIRTH, BAPTISM, MARRIAGE, IMAGES, BURIAL, DEATH and MI are recognised.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Failed = True
            ' Clear wipes the file path, source type and individual ID gathered so far, but
            ' parsing carries on. A -FILE that comes after the bad -SOURCE is still kept, and the
            ' source ID and CloseAfterSave survive.
            Clear()
        End Sub
        Private Sub SetIndividualID(ByVal idstr As String)
            _IDStr = idstr
        End Sub
        Private Sub SetSourceID(ByVal idstr As String)
            _SourceID = idstr
        End Sub
        ''' <summary>
        ''' Failed, CloseAfterSave and the source ID are not reset here.
        ''' </summary>
        Public Sub Clear()
            _File = ""
            SourceType = ""
            _IDStr = ""
        End Sub
        Private Sub SetClose()
            CloseAfterSave = True
        End Sub

        Public Sub New()
            Dim sArgs() As String = System.Environment.GetCommandLineArgs()
            ' Index 0 is the program path, so Length 1 means no arguments were given.
            If sArgs.Length <> 1 Then
                ' A single argument other than -CLOSE is taken as a file path with no switches.
                ' Switch names must match exactly in upper case, unlike source type values.
                If sArgs.Length = 2 AndAlso sArgs(1) <> "-CLOSE" Then
                    'ONLY FILE PATH SUPPLIED
                    SetFilePath(sArgs(1))
                    Exit Sub
                End If
                ' The counter is moved forward inside the loop to consume a switch's value, and
                ' Next then adds one more. For "-FILE a.ged -CLOSE", X is 1 at -FILE, 2 when
                ' reading a.ged and 3 at -CLOSE.
                For X As Integer = 1 To sArgs.GetUpperBound(0)
                    Select Case sArgs(X)
                        Case "-FILE"
                            'Open File
                            X += 1
                            ' A switch given last with no value is skipped without setting Failed.
                            If X > sArgs.GetUpperBound(0) Then
                                Continue For
                            End If
                            SetFilePath(sArgs(X))

                        Case "-SOURCE"
                            'Source Type
                            X += 1
                            If X > sArgs.GetUpperBound(0) Then
                                Continue For
                            End If
                            SetSourceType(sArgs(X))

                        Case "-IND"
                            'Individual ID
                            X += 1
                            If X > sArgs.GetUpperBound(0) Then
                                Continue For
                            End If
                            SetIndividualID(sArgs(X))

                        Case "-SID"
                            X += 1
                            If X > sArgs.GetUpperBound(0) Then
                                Continue For
                            End If
                            SetSourceID(sArgs(X))

                        Case "-CLOSE"
                            'Close Immediately After saving
                            SetClose()
                        ' An unknown switch sets Failed, yet the loop continues and values already
                        ' read are kept.
                        Case Else
                            'Unknown
                            Failed = True
                    End Select
                Next
            End If
        End Sub
        Public Function OpenFile() As String
            'Removes file path if successfully read
            Dim tStr As String = ""
            ' Returns "" when no path was given or the file is missing. The path is cleared once
            ' returned, so only the first call yields it.
            If _File <> "" Then
                If FileIO.FileSystem.FileExists(_File) Then
                    tStr = _File
                    _File = ""
                Else
                    ASMessageBox("The file specified '" & _File & "' does not exist and therefore can not be loaded", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                    Failed = True
                    Clear()
                End If
            End If
            Return tStr
        End Function

        Public Function IndividualID() As Long
            'Removes individualID if successfully read
            Dim tLong As Long = -1
            ' "12" gives 12, while empty or non-numeric text gives -1.
            If _IDStr <> "" AndAlso IsNumeric(_IDStr) Then
                tLong = CLng(Val(_IDStr))
            End If
            ' The stored ID is cleared on every call whether or not it parsed, so a second call
            ' always returns -1.
            _IDStr = ""
            Return tLong
        End Function
        Public Function SourceID() As Long
            'Removes sourceID if successfully read
            Dim tLong As Long = -1
            ' Same rule as IndividualID: the value is cleared on every call and the result is -1
            ' when missing or non-numeric.
            If _SourceID <> "" AndAlso IsNumeric(_SourceID) Then
                tLong = CLng(Val(_SourceID))
            End If
            _SourceID = ""
            Return tLong
        End Function

    End Class
#End Region

#Region "Update structures and Enumerations"

    Public Enum EnumBirthEntry As Integer
        NotSet = 0
        NoBirthEvent = 1
        NoBirthDate = 2
        NoBirthPlace = 3
        NoBirthPlaceorDate = 4
        BirthDateandPlace = 5
    End Enum

    Public Enum EnumIndividualType As Integer
        IndMain1 = 1
        IndMain2 = 2
        IndMain1Father = 3
        IndMain1Mother = 4
        IndMain2Father = 5
        IndMain2Mother = 6
        IndInformant = 7
        IndProbateMI = 8
    End Enum

    Public Enum EnumTemplateImportExportType As Integer
        ImportCensus = 0
        ExportCensus = 1
        ResetCensus = 2
        ImportAutotext = 3
        ExportAutotext = 4
        ResetAutotext = 5
    End Enum

    Public Enum EnumWillProbate As Integer
        WillOnly = 0
        ProbateOnly = 1
        WillAndProbate = 2
        AdmonOnly = 3
        WillAndAdmon = 4
    End Enum

    ''' <summary>
    ''' Values of the "Method" option: 1 builds the source title from the template; 2 cites a
    ''' chosen source and puts the reference in the citation's where-in-source.
    ''' </summary>
    Public Enum ESourceTitleMethod As Integer
        eMethodTemplate = 1
    End Enum

    ''' <summary>
    ''' Values of the "Method2AddImages" option, passed on as LinkObject: 0 no images, 1 images
    ''' linked to the citation, 2 images linked to the fact.
    ''' </summary>
    Public Enum ESourceImage As Integer
        eAddImages = 1
    End Enum

    ''' <summary>
    ''' Values of the "ReligionRecordingLocation" option: 1 records the religion as a RELI fact.
    ''' </summary>
    Public Enum ESourceReligionLocation As Integer
        eAsSelected = 1
    End Enum

    ''' <summary>
    ''' Stores information to creates a new person
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure StrucNewIndividualToCreate
        Public connectedIndividualID As Long

        Public Enum RelationshipType
            RelChild = 1    'Add New Parents
            RelParent = 2   'Add New Child
            RelSpouse = 3   'Add Alternative Partner
            RelSibling = 4  'Add New Sibling
            RelUnrelated = 5    'Add Non-Connected Individual
        End Enum
        Public Relationship As RelationshipType
    End Structure
    Public NewIndividual As StrucNewIndividualToCreate

    ''' <summary>
    ''' Records Object Info Types.
    ''' </summary>
    Public Structure strucNewRecordsToAdd
        Enum EnumRecordType
            RecIndividual = 1
            RecFamily = 2
            RecIndividualFamSorC = 3
            RecFamilyHUSBWIFECHILD = 4
            RecIndividualGender = 5
            RecIndividualNameChange = 6
            RecIndividualCustomID = 7
        End Enum
        Public RecordType As EnumRecordType
        ''' <summary>
        ''' Dim in a structure declares a Private field, so OriginalValue and NewValue are reachable
        ''' only from within the structure.
        ''' </summary>
        Dim OriginalValue As String
        Dim NewValue As Long
        Public FirstNode As clsGEDCOMNode

        'The below are catch all values for one structure type dependant on type
        Public OriginalSecondValue As String
        Public NewSecondValue As Long
        Public AddedToTree As Boolean
        Public KeyWord As String
        Public OriginalNodeExisted As Boolean
        Public OriginalNodeData As String
    End Structure

    ''' <summary>
    ''' Stores a list of all the records that have been added as a results of functions 
    ''' carried out by AS so they can be removed if the user is not currently editing the
    ''' same type of record.
    ''' </summary>
    ''' <remarks></remarks>
    Public NewRecordsToAdd As New List(Of strucNewRecordsToAdd)
    ''' <summary>
    ''' The new ID to be used so that the records added are unique
    ''' </summary>
    ''' <remarks></remarks>
    Public NewRecordsToAddNextID As Long = 1
    ''' <summary>
    ''' Used to store information on what a sub routine is trying to return.
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure strucReturnMultiValue
        ''' <summary>
        ''' Indicates the success or the failure of the function  
        ''' </summary>
        ''' <remarks></remarks>
        Public Boolean1 As Boolean
        ''' <summary>
        ''' Used to return a string value 
        ''' </summary>
        ''' <remarks></remarks>
        Public string1 As String
        ''' <summary>
        ''' Used to return a second string value 
        ''' </summary>
        ''' <remarks></remarks>
        Public string2 As String
    End Structure

#End Region

#Region "Global Values (special OL Options)"


    ''' <summary>
    ''' type of entry being made. Used to provide the correct help information when the help button is pressed.
    ''' only should equal: census, baptism, marriage, burial, birth, death, mi, images or "" if the form calling a help 
    ''' feature is not the main form or do not want to support the help feature.
    ''' </summary>
    ''' <remarks></remarks>
    Public CurrentEntryType As String
    ''' <summary>
    ''' Current census structure to use.
    ''' </summary>
    ''' <remarks></remarks>
    Public CurrentCensus As clsCensus = Nothing
    Public Const CensusColumnRogueValue As String = "***-999" 'The number is not important as it should never exist in a file but can be used to identify if a number record has been read from the text box
    ''' <summary>
    ''' Current font 
    ''' </summary>
    ''' <remarks></remarks>
    Public ASFont As Drawing.Font
    Public Const NewLineChar As String = ChrW(7)
    Public ASLog As clsLog
    ''' <summary>
    ''' Function to carry out Auto Text functions
    ''' </summary>
    ''' <remarks></remarks>
    Public AutoTextFunctions As clsAutoText
    Public BMDFunctions As clsBMD
    Public RepositoryToAdd As clsRepository
    Public SourceTemplateToAdd As clsSourceTemplateAS
    Public RetainedSettings As clsRetentionSettings
    Public AssocIndividuals As clsAssociatedIndividuals
    Public SourceTemplateFormCallingForm As Form = Nothing
    Public BirthPlaceParentSupport As Boolean = False
    Public CurrentGEDCOMFilePath As String = ""
    Public CurrentGEDCOMMediaParentPath As String = ""    'The main GEDCOM File must also be stored so it is loaded in RAM in full and not just the file directory. Stores the root directory holding image paths.  
    Public IsWindowsStoreApp As Boolean = False
    Public CurrentIsProject As Boolean = False
    Public ProjectOptionsFilePath As String = ""
    Public ShutDownFollowingSettingRestore As Boolean = False

#End Region

#Region "Set Globals"


    ''' <summary>
    ''' -1 means no source has been recorded yet.
    ''' </summary>
    Public PreviousSourceID As Long = -1 'So that changes of source when deceased covered by depositions in Administrations is recorded and not recorded more than once. If the Source ID has changed then this item is recorded. 
    Public PreviousCensus As clsCensus
    ''' <summary>
    ''' Size of thumbnails to generate.
    ''' </summary>
    ''' <remarks></remarks>
    Public ThumbnailWidth As Integer = 70
    Public ThumbnailHeight As Integer = 37
    Public ImageFormSelectionType As Integer = -1
    ''' <summary>
    ''' Has image viewer started.
    ''' </summary>
    ''' <remarks></remarks>
    Public ImageForm As frmImageViewer
    Public InSourceConvertForm As Boolean = False
    Public SourceConvertFormReloadRequired As Boolean = False 'If true then the form needs to be reloaded for the next item in the convert list.
    Public ImageViewerState As FormWindowState = FormWindowState.Normal  'Stores the current state of the image Viewer
    Public MainFormState As FormWindowState = FormWindowState.Normal  'Stores the current state of the main Form
    Public DebugMode As Boolean = False 'Controls wether program is running in debug mode
    Public RTFModeOn As Boolean = False 'Flags whether in Manage GEDCOM Form. In turn controls whether situations like the protection of spaces when displayed in rich text boxes is overruled and spaces are displayed
    Public ReturnedProjectGEDCOMFile As String = "" 'contains information returned when a project is selected from a project manager.
    Public CurrentGEDCOMFileChangeDate As Date
    ''' <summary>
    ''' Gets the current status of the snap to default function in windows operating systems
    ''' </summary>
    ''' <remarks></remarks>
    Public SnapToDefaultEnabled As Boolean = IsSnapToDefaultEnabled()
    Public ProbateAvailable As Boolean = False
    Public CopyCitations As New clsCopyCitations
    Private Const SPI_GETSNAPTODEFBUTTON As UInt32 = &H5F

    Private Const SPIF_NONE As UInt32 = &H0
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SystemParametersInfo")>
    Private Function SystemParametersInfo(ByVal uiAction As UInt32, ByVal uiParam As UInt32, ByRef pvParam As Boolean, ByVal fWinIni As UInt32) As Boolean
    End Function

    ''' <summary>
    ''' Get the Snap To Default status from windows.
    ''' </summary>
    ''' <returns>Boolean indicating whether Snap To Default is enabled or disabled.</returns>
    ''' <remarks></remarks>
    Public Function IsSnapToDefaultEnabled() As Boolean
        Dim hasEnabled As Boolean
        ' A failed call throws here. As this runs from a module field initialiser, the exception
        ' surfaces where the module is first used, wrapped in a TypeInitializationException.
        If Not SystemParametersInfo(SPI_GETSNAPTODEFBUTTON, 0, hasEnabled, SPIF_NONE) Then
            Throw New System.ComponentModel.Win32Exception
        End If
        Return hasEnabled
    End Function
#End Region

End Module
