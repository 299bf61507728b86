''' <summary>
''' Tools > Options. The choice at the top shows either the general options or the options of one
''' source type. OK writes them through Opt; Cancel leaves every option as it was.
''' </summary>
Public Class frmOptions

    ''' <summary>
    ''' The source type whose options are shown, OptGeneral for the general options, or "" before
    ''' the first choice.
    ''' </summary>
    Private ShownType As String = ""
    ''' <summary>
    ''' The four title templates of the shown type by option key, holding what was typed for the
    ''' method that is not on screen.
    ''' </summary>
    Private Templates As New Dictionary(Of String, String)
    ''' <summary>
    ''' The method whose templates are on screen, or 0 while none are.
    ''' </summary>
    Private TemplatesMethod As Integer = 0
    ''' <summary>
    ''' Choosing another source type writes the options of the type left, so that nothing typed is
    ''' lost. These put back the values it replaced if the dialog is cancelled.
    ''' </summary>
    Private CancelActions As New List(Of Action)
    Private TypesKeptForCancel As New List(Of String)

    ' The keys written for a source type, by kind, for putting them back on Cancel.
    Private ReadOnly TypeBooleanKeys() As String = {"ShowTypeList", "TypeRetain", "OccupationList", "ShortTitle", "Method2AddImagesJustMainFact"}
    Private ReadOnly TypeStringKeys() As String = {"DefaultType", "OccupationListName", "Method1TitleTemplate", "Method2TitleTemplate", "Method1ShortTitleTemplate", "Method2ShortTitleTemplate", "CertaintyAssessment", "Assessment"}
    Private ReadOnly TypeIntegerKeys() As String = {"Method", "Method2AddImages"}
    Private ReadOnly ProbateBooleanKeys() As String = {"UseAdmon", "UseEstateValue", "UsePossessionKey", "PossessionKeyBeforeDeathProbate", "UsePossessionAssociated", "PossessionAssociatedAfterWill", "PossessionAssociatedAfterProbate",
        "UseWillWitnessRole", "UseWillNote", "WillFactIsAttribute", "UseProbateWitnessRole", "UseProbateNote", "ProbateFactIsAttribute", "UseAdmonWitnessRole", "UseAdmonNote", "AdmonFactIsAttribute"}
    Private ReadOnly ProbateStringKeys() As String = {"AdmonKeyFactName", "EstateValueFactName", "PossessionKeyFactName", "PossessionAssociatedFactName", "WillFactName", "ProbateFactName", "AdmonFactName"}
    Private ReadOnly ProbateIntegerKeys() As String = {"AdmonKeyUsage", "EstateValueUsage", "PossessionKeyUsage", "PossessionAssociatedUsage", "UseWillFact", "UseProbateFact", "UseAdmonFact"}

#Region "Setup"

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Showing every control once also runs the Load of each option control, which would
        ' otherwise reset values set below when its panel is first shown.
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetIcon(Me)
        SetFormFont(Me, ASFont, False)
        Opt.LoadFormSize(Me, False)

        chkAlwaysShowToolBarLabels.Checked = Opt.GetBooleanValue("AlwaysShowToolBarLabels", OptGeneral)
        chkTemplatedSources.Checked = Opt.GetBooleanValue("TemplatedSources", OptGeneral)
        chkUseRTFSourceText.Checked = Opt.GetBooleanValue("UseRTFSourceText", OptGeneral)
        conUseRTFByDefault.Value = Opt.GetBooleanValue("UseRTFByDefault", OptGeneral)
        chkUseRTFSourceText_CheckedChanged(Nothing, Nothing)

        DisplaySourceTypes()
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        panGeneral.BackColor = ColourSchemeCurrent.ColourPanel
        panType.BackColor = ColourSchemeCurrent.ColourPanel
        panProbate.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    Private Sub DisplaySourceTypes()
        ddlSourceType.Items.Clear()
        Dim ab As ModListboxFunctions.strucListbox
        ab.Data = "General" : ab.Value = CLng(OptGeneral) : ddlSourceType.Items.Add(ab)
        ab.Data = "Baptism" : ab.Value = CLng(OptBaptism) : ddlSourceType.Items.Add(ab)
        ab.Data = "Birth" : ab.Value = CLng(OptBirth) : ddlSourceType.Items.Add(ab)
        ab.Data = "Burial" : ab.Value = CLng(OptBurial) : ddlSourceType.Items.Add(ab)
        ab.Data = "Census" : ab.Value = CLng(OptCensus) : ddlSourceType.Items.Add(ab)
        ab.Data = "Death" : ab.Value = CLng(OptDeath) : ddlSourceType.Items.Add(ab)
        ab.Data = "Marriage" : ab.Value = CLng(OptMarriage) : ddlSourceType.Items.Add(ab)
        ab.Data = "Monumental Inscription" : ab.Value = CLng(OptMI) : ddlSourceType.Items.Add(ab)
        If ProbateAvailable Then
            ab.Data = "Will/Probate" : ab.Value = CLng(OptProbate) : ddlSourceType.Items.Add(ab)
        End If

        ' The current source type is shown first; otherwise (e.g. adding images to an existing
        ' source) the general options.
        For Each ac As ModListboxFunctions.strucListbox In ddlSourceType.Items
            If Format(ac.Value, "00") = CurrentEntryType Then
                ddlSourceType.SelectedItem = ac
                Exit For
            End If
        Next
        If ddlSourceType.SelectedItem Is Nothing Then ddlSourceType.SelectedIndex = 0
    End Sub

#End Region

#Region "Source type options"

    Private Sub ddlSourceType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlSourceType.SelectedIndexChanged
        Dim NewType As String = Format(CType(ddlSourceType.SelectedItem, ModListboxFunctions.strucListbox).Value, "00")
        If NewType = ShownType Then Exit Sub
        If ShownType <> "" And ShownType <> OptGeneral Then SaveTypeOptions()
        ShownType = NewType
        panGeneral.Visible = (ShownType = OptGeneral)
        panType.Visible = (ShownType <> OptGeneral)
        If ShownType <> OptGeneral Then ResetTypeOptions()
    End Sub

    Private Sub ResetTypeOptions()
        conType.Reset(Opt, ShownType)
        conOccupationList.Reset(Opt, ShownType)
        conAssessment.Reset(Opt, ShownType)

        ' The templates on screen belong to the type left, so they are not kept.
        TemplatesMethod = 0
        Templates.Clear()
        For Each Key As String In {"Method1TitleTemplate", "Method2TitleTemplate", "Method1ShortTitleTemplate", "Method2ShortTitleTemplate"}
            Templates(Key) = Opt.GetStringValue(Key, ShownType)
        Next
        conShortTitle.ValueShortTitle = Opt.GetBooleanValue("ShortTitle", ShownType)
        ddlMethod2AddImages.SelectedIndex = Opt.GetIntegerValue("Method2AddImages", ShownType)
        chkMethod2AddImagesJustMainFact.Checked = Opt.GetBooleanValue("Method2AddImagesJustMainFact", ShownType)
        ' Setting the method raises ValueChanged only when it changes, so the templates are shown
        ' here in any case.
        conMethod.Value = (Opt.GetIntegerValue("Method", ShownType) = ESourceTitleMethod.eMethodTemplate)
        DisplayMethodTemplates()

        ' The panel is shown before its values are set, so the probate controls have loaded.
        panProbate.Visible = (ShownType = OptProbate)
        If ShownType = OptProbate Then
            conAdmon.ValueAdmon = Opt.GetBooleanValue("UseAdmon", OptProbate)
            conAdmon.ValueFactUsage = Opt.GetIntegerValue("AdmonKeyUsage", OptProbate)
            conAdmon.ValueFactName = Opt.GetStringValue("AdmonKeyFactName", OptProbate)
            conEstateValue.ValueEstateValue = Opt.GetBooleanValue("UseEstateValue", OptProbate)
            conEstateValue.ValueFactUsage = Opt.GetIntegerValue("EstateValueUsage", OptProbate)
            conEstateValue.ValueFactName = Opt.GetStringValue("EstateValueFactName", OptProbate)
            conPossessions.ValuePossessionKey = Opt.GetBooleanValue("UsePossessionKey", OptProbate)
            conPossessions.ValueFactUsageKey = Opt.GetIntegerValue("PossessionKeyUsage", OptProbate)
            conPossessions.ValueFactNameKey = Opt.GetStringValue("PossessionKeyFactName", OptProbate)
            conPossessions.ValueBeforeDeathProbateKey = Opt.GetBooleanValue("PossessionKeyBeforeDeathProbate", OptProbate)
            conPossessions.ValuePossessionAssociated = Opt.GetBooleanValue("UsePossessionAssociated", OptProbate)
            conPossessions.ValueFactUsageAssociated = Opt.GetIntegerValue("PossessionAssociatedUsage", OptProbate)
            conPossessions.ValueFactNameAssociated = Opt.GetStringValue("PossessionAssociatedFactName", OptProbate)
            conPossessions.ValueAfterWillAssociated = Opt.GetBooleanValue("PossessionAssociatedAfterWill", OptProbate)
            conPossessions.ValueAfterProbateAssociated = Opt.GetBooleanValue("PossessionAssociatedAfterProbate", OptProbate)
            ResetWillProbateFact(conWillFact, "Will")
            ResetWillProbateFact(conProbateFact, "Probate")
            ResetWillProbateFact(conAdmonFact, "Admon")
        End If
    End Sub

    ''' <summary>
    ''' Prefix is "Will", "Probate" or "Admon", e.g. "UseWillWitnessRole" and "WillFactName".
    ''' </summary>
    Private Sub ResetWillProbateFact(con As ASOptionWillProbateFact, Prefix As String)
        con.ValueWitnessRole = Opt.GetBooleanValue("Use" & Prefix & "WitnessRole", OptProbate)
        con.ValueNote = Opt.GetBooleanValue("Use" & Prefix & "Note", OptProbate)
        con.ValueFactUsage = Opt.GetIntegerValue("Use" & Prefix & "Fact", OptProbate)
        con.ValueFactTypeIsAttribute = Opt.GetBooleanValue(Prefix & "FactIsAttribute", OptProbate)
        con.ValueFactName = Opt.GetStringValue(Prefix & "FactName", OptProbate)
    End Sub

    Private Sub SaveWillProbateFact(con As ASOptionWillProbateFact, Prefix As String)
        Opt.SetBooleanValue("Use" & Prefix & "WitnessRole", con.ValueWitnessRole, OptProbate, True, True)
        Opt.SetBooleanValue("Use" & Prefix & "Note", con.ValueNote, OptProbate, True, True)
        Opt.SetIntegerValue("Use" & Prefix & "Fact", con.ValueFactUsage, OptProbate, True, True)
        Opt.SetBooleanValue(Prefix & "FactIsAttribute", con.ValueFactTypeIsAttribute, OptProbate, True, True)
        Opt.SetStringValue(Prefix & "FactName", con.ValueFactName, OptProbate, True, True)
    End Sub

    ''' <summary>
    ''' Writes the options of the shown source type.
    ''' </summary>
    Private Sub SaveTypeOptions()
        KeepForCancel(ShownType)
        conType.Save()
        conOccupationList.Save()
        conAssessment.Save()

        KeepMethodTemplates()
        For Each Key As String In Templates.Keys
            Opt.SetStringValue(Key, Templates(Key), ShownType, True, True)
        Next
        Opt.SetBooleanValue("ShortTitle", conShortTitle.ValueShortTitle, ShownType, True, True)
        Opt.SetIntegerValue("Method", CInt(IIf(conMethod.Value, 1, 2)), ShownType, True, True)
        Opt.SetIntegerValue("Method2AddImages", ddlMethod2AddImages.SelectedIndex, ShownType, True, True)
        Opt.SetBooleanValue("Method2AddImagesJustMainFact", chkMethod2AddImagesJustMainFact.Checked, ShownType, True, True)

        If ShownType = OptProbate Then
            Opt.SetBooleanValue("UseAdmon", conAdmon.ValueAdmon, OptProbate, True, True)
            Opt.SetIntegerValue("AdmonKeyUsage", conAdmon.ValueFactUsage, OptProbate, True, True)
            Opt.SetStringValue("AdmonKeyFactName", conAdmon.ValueFactName, OptProbate, True, True)
            Opt.SetBooleanValue("UseEstateValue", conEstateValue.ValueEstateValue, OptProbate, True, True)
            Opt.SetIntegerValue("EstateValueUsage", conEstateValue.ValueFactUsage, OptProbate, True, True)
            Opt.SetStringValue("EstateValueFactName", conEstateValue.ValueFactName, OptProbate, True, True)
            Opt.SetBooleanValue("UsePossessionKey", conPossessions.ValuePossessionKey, OptProbate, True, True)
            Opt.SetIntegerValue("PossessionKeyUsage", conPossessions.ValueFactUsageKey, OptProbate, True, True)
            Opt.SetStringValue("PossessionKeyFactName", conPossessions.ValueFactNameKey, OptProbate, True, True)
            Opt.SetBooleanValue("PossessionKeyBeforeDeathProbate", conPossessions.ValueBeforeDeathProbateKey, OptProbate, True, True)
            Opt.SetBooleanValue("UsePossessionAssociated", conPossessions.ValuePossessionAssociated, OptProbate, True, True)
            Opt.SetIntegerValue("PossessionAssociatedUsage", conPossessions.ValueFactUsageAssociated, OptProbate, True, True)
            Opt.SetStringValue("PossessionAssociatedFactName", conPossessions.ValueFactNameAssociated, OptProbate, True, True)
            Opt.SetBooleanValue("PossessionAssociatedAfterWill", conPossessions.ValueAfterWillAssociated, OptProbate, True, True)
            Opt.SetBooleanValue("PossessionAssociatedAfterProbate", conPossessions.ValueAfterProbateAssociated, OptProbate, True, True)
            SaveWillProbateFact(conWillFact, "Will")
            SaveWillProbateFact(conProbateFact, "Probate")
            SaveWillProbateFact(conAdmonFact, "Admon")
        End If
    End Sub

    ''' <summary>
    ''' Records, once per source type, the values SaveTypeOptions is about to replace.
    ''' </summary>
    Private Sub KeepForCancel(Sect As String)
        If TypesKeptForCancel.Contains(Sect) Then Exit Sub
        TypesKeptForCancel.Add(Sect)
        Dim BooleanKeys As New List(Of String)(TypeBooleanKeys)
        Dim StringKeys As New List(Of String)(TypeStringKeys)
        Dim IntegerKeys As New List(Of String)(TypeIntegerKeys)
        If Sect = OptProbate Then
            BooleanKeys.AddRange(ProbateBooleanKeys)
            StringKeys.AddRange(ProbateStringKeys)
            IntegerKeys.AddRange(ProbateIntegerKeys)
        End If
        For Each Key As String In BooleanKeys
            Dim WasBoolean As Boolean = Opt.GetBooleanValue(Key, Sect)
            CancelActions.Add(Sub() Opt.SetBooleanValue(Key, WasBoolean, Sect, True, True))
        Next
        For Each Key As String In StringKeys
            Dim WasString As String = Opt.GetStringValue(Key, Sect)
            CancelActions.Add(Sub() Opt.SetStringValue(Key, WasString, Sect, True, True))
        Next
        For Each Key As String In IntegerKeys
            Dim WasInteger As Integer = Opt.GetIntegerValue(Key, Sect)
            CancelActions.Add(Sub() Opt.SetIntegerValue(Key, WasInteger, Sect, True, True))
        Next
    End Sub

#End Region

#Region "Method and title templates"

    Private Sub conMethod_ValueChanged(sender As Object, e As EventArgs) Handles conMethod.ValueChanged
        ' Runs while a type is shown only; Reset shows the templates itself.
        If TemplatesMethod <> 0 Then DisplayMethodTemplates()
    End Sub

    ''' <summary>
    ''' Shows the long and short title templates of the chosen method, keeping the text of the ones
    ''' it replaces.
    ''' </summary>
    Private Sub DisplayMethodTemplates()
        KeepMethodTemplates()
        TemplatesMethod = CInt(IIf(conMethod.Value, 1, 2))
        conTitle.Type = TitleTemplateType("")
        conTitle.Value = Templates("Method" & TemplatesMethod & "TitleTemplate")
        conShortTitle.Type = TitleTemplateType("Short")
        conShortTitle.Value = Templates("Method" & TemplatesMethod & "ShortTitleTemplate")
        ddlMethod2AddImages.Enabled = (TemplatesMethod = 2)
        chkMethod2AddImagesJustMainFact.Enabled = (TemplatesMethod = 2)
    End Sub

    Private Sub KeepMethodTemplates()
        If TemplatesMethod <> 0 Then
            Templates("Method" & TemplatesMethod & "TitleTemplate") = conTitle.Value
            Templates("Method" & TemplatesMethod & "ShortTitleTemplate") = conShortTitle.Value
        End If
    End Sub

    ''' <summary>
    ''' The template type of the shown source type and method, e.g. CensusMethod1 or
    ''' ProbateMethod2Short for Suffix "Short".
    ''' </summary>
    Private Function TitleTemplateType(Suffix As String) As ASOptionTitleTemplate.EnumType
        Dim TypeName As String = ""
        Select Case ShownType
            Case OptCensus : TypeName = "Census"
            Case OptBaptism : TypeName = "Baptism"
            Case OptMarriage : TypeName = "Marriage"
            Case OptDeath : TypeName = "Death"
            Case OptBurial : TypeName = "Burial"
            Case OptBirth : TypeName = "Birth"
            Case OptProbate : TypeName = "Probate"
            Case OptMI : TypeName = "MI"
        End Select
        Return [Enum].Parse(GetType(ASOptionTitleTemplate.EnumType), TypeName & "Method" & TemplatesMethod & Suffix)
    End Function

#End Region

#Region "General options"

    Private Sub chkUseRTFSourceText_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseRTFSourceText.CheckedChanged
        conUseRTFByDefault.Enabled = chkUseRTFSourceText.Checked
    End Sub

#End Region

#Region "OK and Cancel"

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If ShownType <> OptGeneral Then SaveTypeOptions()
        Opt.SetBooleanValue("AlwaysShowToolBarLabels", chkAlwaysShowToolBarLabels.Checked, OptGeneral, True, True)
        Opt.SetBooleanValue("TemplatedSources", chkTemplatedSources.Checked, OptGeneral, True, True)
        Opt.SetBooleanValue("UseRTFSourceText", chkUseRTFSourceText.Checked, OptGeneral, True, True)
        Opt.SetBooleanValue("UseRTFByDefault", conUseRTFByDefault.Value, OptGeneral, True, True)
        Opt.SaveOptions()
        ' Nothing is to be put back now.
        CancelActions.Clear()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmOptions_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Cancel, Escape and the close box all end here without OK: the options written when the
        ' source type was changed get their earlier values back.
        For Each PutBack As Action In CancelActions
            PutBack()
        Next
        Opt.SaveFormSize(Me, False, True)
    End Sub

#End Region

End Class
