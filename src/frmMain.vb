' The main form's startup and activation sequence. The constructor lays out the toolbar and gives
' the menus a custom renderer. Load creates the shared option and helper objects, centres the
' window on the primary screen and builds the initial screen. Activated is kept from running
' during Load by the InFormLoad and BeenInFormLoad flags, and from re-entering itself by
' InFormActivated. Its first run restores the saved window size, checks for updates, shows the
' welcome form and opens a file. Later activations only check whether a reload is needed and
' redisplay images.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsbProbate As System.Windows.Forms.ToolStripButton
    Friend WithEvents menProbate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanProbateMIMain As System.Windows.Forms.Panel
    Friend WithEvents conProbateMI As AncestralSources.ASProbateMI
    Friend WithEvents ConRefIDOther As AncestralSources.ASRefIDOther
    Friend WithEvents EditListsMenuItem As ToolStripMenuItem

    Friend SelectedIndividual As Long = -1L
    Friend FocusIndividual As Long = -1L
    Private ValidateFailed As Boolean = False
    Friend CensusGridMinWidth As Long = -1L
    Private GrdCensusRowSelected As Integer = -1
    Private LstBoxDisplayOnly As Boolean = False
    Friend CensusGridAutoSized As Boolean = False
    ''' <summary>
    ''' Set while frmMain_Activated runs so that a nested activation returns at once instead of
    ''' repeating its work.
    ''' </summary>
    Private InFormActivated As Boolean = False
    Private Reloading As Boolean = False
    Friend Saving As Boolean = False
    Private SourceTextEdited As Boolean = False
    ''' <summary>
    ''' Becomes True only at the end of Load; until then frmMain_Activated exits immediately.
    ''' </summary>
    Private BeenInFormLoad As Boolean = False
    Private ReloadHasOccurred As Boolean = False
    ''' <summary>
    ''' True only for the body of Load, so an activation raised mid-load is ignored.
    ''' </summary>
    Private InFormLoad As Boolean = False
    Private InSourceTitleDecision As Boolean = False
    Friend HideFather As Boolean = False
    Friend HideMother As Boolean = False
    Friend HideSpouse As Boolean = False
    Private PreviousLongTitle As String = ""
    Private PreviousShortTitle As String = ""
    Private TitleLongWarning As Boolean = True
    Private TitleShortWarning As Boolean = True
    Friend TitleLong As Boolean = True
    Friend CurrentLongTitle As String = ""
    Friend CurrentShortTitle As String = ""
    Friend CensusKeyPerson As Integer = -1
    Private FitClicked As Boolean = False
    Private InLostFocusTxtCensusDate As Boolean = False
    Private RepositoryRetainAcrossSource As Long = -1L
    ''' <summary>
    ''' Field initializers run after MyBase.New() but before InitializeComponent, so this DPI is
    ''' read before any child controls exist.
    ''' </summary>
    Private PreviousMenuScalingApplied As Integer = DeviceDpiOf(Me)
    Private ClosingFromReload As Boolean = False
    Private PrevDDLCountryIndex As Integer = -1
    Friend PrevDDLCensusYear As String = ""
    Private PrevDDLRecordTypeIndex As Integer = -1
    Private GrdCensustextplacedown As Boolean = False
    Private GrdCensusCurrentKeyDown As Char = ChrW(0)
    Private GrdCensusInsertPressed As Boolean = False
    Private GrdCensuslastkeydownpos As Integer = 0
    Private GrdCensusIgnoreKeyDown As Boolean = False
    Private GrdCensusIgnoreKeyUp As Boolean = False
    Private SourceText As Boolean = False
    Private PrevMousePosition As Point
    Friend AutoTextTemplate As clsAutoText.clsAutoTextTemplate

    ''' <summary>
    ''' Builds the designer controls first, since every later line configures a control that
    ''' InitializeComponent creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Auto-sizing is switched off so the toolbar keeps the size that UpdateToolbarSize gives
        ' it during Load.
        tstMainToolbar.AutoSize = False
        tstMainToolbar.ImageScalingSize = New System.Drawing.Size(10, 10)
        MenuStripTop.Renderer = New clsToolStripRender()
        ContextMenuAutoText.Renderer = New clsToolStripRender()
        ContextMenuGrdCensus.Renderer = New clsToolStripRender()
        ContextMenuIndividualSelect.Renderer = New clsToolStripRender()
    End Sub
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menCloseAfterSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menMinimiseAfterSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DDLCensusCountries As clsExtendedComboBox
    Friend WithEvents DDLCensusYear As clsExtendedComboBox
    Friend WithEvents ddlEditSourceList As clsExtendedComboBox
    Friend WithEvents ddlEditSourceType As clsExtendedComboBox
    Friend WithEvents ddlEditFilterWhereInSource As clsExtendedComboBox
    Friend WithEvents ddlEditFilterPlace As clsExtendedComboBox
    Friend WithEvents ddlEditFilterDate As clsExtendedComboBox
    Friend WithEvents ddlRecordType As clsExtendedComboBox
    Friend WithEvents CmdAutoText As clsExtendedButton
    Friend WithEvents cmdFit As clsExtendedButton
    Friend WithEvents cmdFilter As clsExtendedButton
    Friend WithEvents cmdTreeView As clsExtendedButton
    Friend WithEvents txtEditFilter As clsExtendedTextBox
    Friend WithEvents menAddressMerge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menDebugInformation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menBeta As ToolStripMenuItem

    ''' <summary>
    ''' Sends WM_SETREDRAW with 1 to resume painting or 0 to suspend it, and acts only on the
    ''' control it is given. Controls without a handle are skipped, because reading Handle would
    ''' create one.
    ''' </summary>
    Private Shared Sub SetRedrawRecursive(ByVal control As Control, ByVal enabled As Boolean)
        If (control.IsHandleCreated) Then
            SendMessage(control.Handle, WM_SETREDRAW, If(enabled, New IntPtr(1), IntPtr.Zero), IntPtr.Zero)
        End If
    End Sub

    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Registered before the DesignMode check, so the DPI handler is added even in the
        ' designer.
        AddDpiHandler(Me, "frmMain_DpiChanged", "DpiChanged", Me)
        If Me.DesignMode = True Then Return
        ' A maximized window is set back to Normal so the manual centring below takes effect. The
        ' saved size is restored later, on the first activation.
        If WindowState = FormWindowState.Maximized Then WindowState = FormWindowState.Normal
        Dim CurScreen As Screen
        Dim positionX As Integer
        Dim positionY As Integer
        ' These shared objects must exist before anything below reads Opt or the helpers.
        Opt = New clsOptions
        ASImages = New clsImages
        BMDFunctions = New clsBMD
        RepositoryToAdd = New clsRepository
        RetainedSettings = New clsRetentionSettings
        AutoTextFunctions = New clsAutoText(True)
        AssocIndividuals = New clsAssociatedIndividuals

        AddHandler SpltIndividuals.Panel1.SizeChanged, AddressOf SpltIndividuals_Panel1_SizeChanged
        AddHandler SpltMain.Panel1.SizeChanged, AddressOf SpltMainPanels_SizeChanged
        AddHandler SpltMainLeft.Panel1.SizeChanged, AddressOf SpltMainPanels_SizeChanged
        AddHandler SpltMainLeft.Panel2.SizeChanged, AddressOf SpltMainPanels_SizeChanged

        'setup screen geometry
        CurScreen = Screen.PrimaryScreen
        Me.StartPosition = FormStartPosition.Manual
        ' Integer division centres the form. For example, a 1920-pixel-wide screen at Left 0 and a
        ' 1000-pixel form give 0 + 920 \ 2 = 460.
        positionX = CurScreen.Bounds.Left + (CurScreen.Bounds.Width - Me.Width) \ 2
        positionY = CurScreen.Bounds.Top + (CurScreen.Bounds.Height - Me.Height) \ 2
        Me.Location = New Point(positionX, positionY)

        SetAllSubControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        Lanlevo_Sources_Functions.UpdateToolbarSize(tstMainToolbar)

        MenuStripTop.Location = New Point(0, 0)
        ' The toolbar is placed directly under the menu strip, using the strip's actual height.
        tstMainToolbar.Location = New Point(0, MenuStripTop.Height)

        SpltMain.TabStop = False
        SpltMainLeft.TabStop = False
        SpltIndividuals.TabStop = False
        SpltFamily.TabStop = False
        SpltSourceTextNote.TabStop = False
        ' Guards the font, colour and screen setup below against an Activated event fired partway
        ' through loading.
        InFormLoad = True
        LoadColoursMainForm()
        Lanlevo_Sources_Functions.SetFormFont(Me, ASFont, False)
        Lanlevo_Sources_Functions.SetIcon(Me)

        ' A source type on the command line takes priority over the stored option. When one is
        ' given and it is not "10", the command-line source ID is also processed.
        CurrentEntryType = CommandLineArguments.SourceType
        If CurrentEntryType = "" Then
            CurrentEntryType = Opt.GetStringValue("CurrentEntryType", "00")
        ElseIf CurrentEntryType <> "10" Then
            CommandLineArguments.SourceID()
        End If
        LoadFonts()
        FirstLoad()
        DisableMainScreen()
        SetupInitialScreen()
        ' Both flags must be set before the direct call below, or frmMain_Activated would return
        ' without doing anything.
        InFormLoad = False
        BeenInFormLoad = True
        Me.Activate()

        ' Called directly so the first-time activation work runs now rather than waiting for the
        ' next Activated event.
        frmMain_Activated(sender, e)

        Me.menProbate.Enabled = ProbateAvailable
        ' When probate is unavailable, the menu item and toolbar button are both disabled and the
        ' tooltip points to the beta option.
        If ProbateAvailable = False Then
            Me.tsbProbate.Enabled = False
            Me.tsbProbate.ToolTipText = "Create probate/will entries (See Help->Beta Testing if you want to assist in testing this new feature)"
        End If
        DisplayAfterSaveTicks()

    End Sub
    ''' <summary>
    ''' CloseOnExit 1 ticks close and unticks minimise, and 2 ticks minimise only. Any other value,
    ''' such as 0, unticks close and leaves minimise as it was.
    ''' </summary>
    Private Sub DisplayAfterSaveTicks()
        Dim CloseOnExit As Integer = Opt.GetIntegerValue("CloseOnExit", "00")
        If CloseOnExit = 1 Then
            menCloseAfterSave.Checked = True
            menMinimiseAfterSave.Checked = False
        Else
            menCloseAfterSave.Checked = False
            If CloseOnExit = 2 Then
                menMinimiseAfterSave.Checked = True
            End If
        End If
    End Sub


    Private Sub frmMain_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Dim filetoLoad As String

        If BeenInFormLoad = False Then Exit Sub
        If Me.DesignMode = True Then Exit Sub
        If InFormActivated = True Then Exit Sub
        If InFormLoad = True Then Exit Sub

        ' A Static local in an instance method keeps its value between calls for this form
        ' instance, so the first-time branch runs only once.
        Static FirstTime As Boolean = True

        InFormActivated = True
        If FirstTime = True Then
            Opt.LoadFormSize(Me, True)     'must be done on the first occurence of form activated as accepts that form size and position are not preserved correctly at start.  So now restores on first activation of form.
            ' The update check runs only when VersionCheck returns True and the program is not a
            ' Windows Store install.
            If VersionCheck() And Not IsWindowsStoreApp Then UpdateCheck(False)
            FirstTime = False

            If Opt.GetBooleanValue("Show Startup", "00") = True Then  'This then displays the Startup form
                Dim form As New AncestralSources.frmWelcome
                form.StartPosition = FormStartPosition.WindowsDefaultLocation
                form.Owner = Me
                form.Show()
            End If

            ' A file named on the command line wins. If there is none, the default file opens only
            ' when command-line parsing did not fail, so a failed parse opens nothing.
            filetoLoad = CommandLineArguments.OpenFile()
            If filetoLoad <> "" Then
                LoadFileAndSetupScreen(filetoLoad, False)
            ElseIf CommandLineArguments.Failed = False Then
                OpenDefaultFile()
            End If

            'Fix form painting issue
            Try
                ' Moving the splitter by one pixel and back forces a relayout and repaint. Any
                ' exception, such as an out-of-range distance, is ignored.
                SpltMain.SplitterDistance += 1
                SpltMain.SplitterDistance -= 1
            Catch ex As Exception
                'do nothing
            End Try
        Else
            ' Every activation after the first only checks whether the open data needs reloading.
            CheckForReload()
        End If
        ' Runs on every activation, first or not.
        DisplayImages()

        InFormActivated = False
    End Sub
    Private Sub SetupInitialScreen()
        ' The FH4 option decides whether the open actions target FH projects or GEDCOM files. It
        ' swaps the visible menu items, the tooltip and which item shows the open icon.
        If Opt.GetBooleanValue("FH4", "00") Then
            Me.MenOpenProject.Visible = True
            Me.menRecentProjectsTop.Visible = True
            Me.tsbOpenFile.ToolTipText = "Open FH Project"
            Me.MenOpenProject.Image = My.Resources.ASResources.open
            MenOpenFile.Image = Nothing
        Else
            Me.MenOpenProject.Visible = False
            Me.menRecentProjectsTop.Visible = False
            Me.tsbOpenFile.ToolTipText = "Open GEDCOM file"
            MenOpenFile.Image = My.Resources.ASResources.open
            Me.MenOpenProject.Image = Nothing
        End If

        Try
            ' Font name and size come from the options. If either is invalid, for example a
            ' non-numeric size, the exception is swallowed and the RTF fonts and DoubleBuffered
            ' are left unchanged.
            Dim RTFDefaultFont As Font = New Font(Opt.GetStringValue("RTFDefaultFont", "00"), CInt(Opt.GetStringValue("RTFDefaultFontSize", "00")), GraphicsUnit.Point)
            rtfSource.FontRTF = RTFDefaultFont
            rtfNote.FontRTF = RTFDefaultFont
            Me.DoubleBuffered = True
        Catch
        End Try
        ' Census settings are rebuilt on each call, replacing any earlier instance.
        CensusSettings = New clsCensusSettings(True)
        tsbParentBirthButtonShowHide()
        DisplayfrmMainTitle()
        UpdateRecentFiles()
    End Sub

    ''' <summary>
    ''' Always clears the screen, variables and retained settings, but disables the screen only when
    ''' the file is being closed.
    ''' </summary>
    Public Sub ClearAndDisableMainScreenAndEntryVariables(CloseFile As Boolean, Optional SourceChange As Boolean = False)
        ClearMainScreenAndVariables(CloseFile, SourceChange)
        If CloseFile = True Then
            DisableMainScreen()
        End If
        RetainedSettings.Clear()
    End Sub
End Class
