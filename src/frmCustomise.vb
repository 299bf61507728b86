''' <summary>
''' Lets the user pick or edit a colour scheme, a font and a toolbar size, previews them on sample
''' swatches, and then applies or reverts them on the main form and the image form. Loading lists
''' the stored schemes and shows the current one. Any edit to a colour, button style, flat style or
''' combo border makes a copy of the selected scheme, adds the copy to the drop-down and selects it.
''' ApplyChange runs for both OK and Apply: it checks button contrast, stores the scheme and font
''' settings and restyles the open forms. Cancel uses the values captured at load and the
''' ChangeApplied flags to put back whatever Apply changed.
''' </summary>
Public Class frmCustomise
    ''' <summary>
    ''' Scheme that was current when the form loaded; Cancel makes it current again.
    ''' </summary>
    Dim OriginalScheme As AncestralSourcesGlobals.clsColourScheme
    Dim OriginalCustomScheme As AncestralSourcesGlobals.clsColourScheme
    ''' <summary>
    ''' Toolbar size index read at load. Cancel writes it back when an Apply had changed the font or
    ''' toolbar.
    ''' </summary>
    Dim OriginalToolbarSize As Integer
    ''' <summary>
    ''' Font picked in the font dialog but not necessarily applied yet; it starts as the global font
    ''' when the form is created.
    ''' </summary>
    Dim chosenfont As System.Drawing.Font = AncestralSourcesGlobals.ASFont
    ''' <summary>
    ''' Global font as it was when the form was created, restored by Cancel.
    ''' </summary>
    Dim originalfont As System.Drawing.Font = AncestralSourcesGlobals.ASFont
    ''' <summary>
    ''' Editable copy of a scheme. It is created on the first edit and reused for later edits until
    ''' a scheme that is not titled Custom is applied.
    ''' </summary>
    Dim CurrentCustomScheme As AncestralSourcesGlobals.clsColourScheme = Nothing
    ''' <summary>
    ''' Stored scheme titled Custom, found while filling the list; if more than one scheme has that
    ''' title, the last one wins.
    ''' </summary>
    Dim ExistingCustomScheme As AncestralSourcesGlobals.clsColourScheme = Nothing
    Public performResize As Boolean = False
    ''' <summary>
    ''' True while DisplaySchemeColours fills the controls, so the check box and button style
    ''' handlers do not treat that filling as a user edit.
    ''' </summary>
    Dim InDisplay As Boolean = False
    ''' <summary>
    ''' Set by each ApplyChange that gets past the contrast prompt; tells Cancel it must recolour
    ''' and resave.
    ''' </summary>
    Dim ChangeApplied As Boolean = False
    ''' <summary>
    ''' Set when ApplyChange wrote new font and toolbar settings; tells Cancel to restore the
    ''' original font and toolbar size as well.
    ''' </summary>
    Dim ChangeAppliedFont As Boolean = False
    ''' <summary>
    ''' Font last applied. ApplyChange compares it with chosenfont to decide whether fonts and the
    ''' toolbar must be rebuilt.
    ''' </summary>
    Dim AppliedFont As System.Drawing.Font = AncestralSourcesGlobals.ASFont

    ''' <summary>
    ''' Filling the scheme list selects the current scheme, which raises SelectedIndexChanged and so
    ''' fills the preview swatches before the rest of loading runs.
    ''' </summary>
    Private Sub frmCustomise_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetColours()

        SetFormFont(Me, AncestralSourcesGlobals.ASFont, False)

        SetIcon(Me)

        DisplaySchemeList()

        OriginalScheme = AncestralSourcesGlobals.ColourSchemeCurrent


        DisplayFontName()
        ' The stored toolbar size is used directly as the list index, so the drop-down entries
        ' must stay in the same order as the stored values.
        OriginalToolbarSize = AncestralSourcesGlobals.Opt.GetIntegerValue("ToolbarSize", "00")

        ddlToobarSize.SelectedIndex = OriginalToolbarSize

        MoveFormToCentre(Me, frmMain)

    End Sub

    ''' <summary>
    ''' Colours this dialog itself from the global current scheme; ApplyChange calls it again so the
    ''' dialog follows an applied scheme.
    ''' </summary>
    Private Sub SetColours()
        Me.BackColor = AncestralSourcesGlobals.ColourSchemeCurrent.ColourForm
        PanMain.BackColor = AncestralSourcesGlobals.ColourSchemeCurrent.ColourPanel
    End Sub

    Private Sub DisplaySchemeList()

        Dim s As clsColourScheme

        For Each s In AncestralSourcesGlobals.Opt.ColourSchemes


            ddlScheme.Items.Add(s)

            If s.Title = "Custom" Then
                ExistingCustomScheme = s
            End If
        Next


        ' Selection is by object, so it only matches when the current scheme is the same instance
        ' held in the stored list.
        ddlScheme.SelectedItem = AncestralSourcesGlobals.ColourSchemeCurrent
    End Sub


    ''' <summary>
    ''' Each change of selection repaints all the swatches, whether the user made it or code
    ''' selected the custom copy.
    ''' </summary>
    Private Sub ddlScheme_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlScheme.SelectedIndexChanged
        DisplaySchemeColours(CType(ddlScheme.SelectedItem, clsColourScheme))
    End Sub

    ''' <summary>
    ''' Shows every setting of a scheme on the preview controls without changing the scheme. Each
    ''' text sample takes as its background the swatch it would be drawn on: the sub-panel for
    ''' plain, link and disabled text, the text list for list and tree text, and the grid cell
    ''' background for grid text.
    ''' </summary>
    Private Sub DisplaySchemeColours(ByVal s As clsColourScheme)

        InDisplay = True

        PicForm.BackColor = s.ColourForm
        PicPanel.BackColor = s.ColourPanel
        PicSubPanel.BackColor = s.ColourSubPanel

        LabTextColour.ForeColor = s.ColourText
        LabTextColour.BackColor = PicSubPanel.BackColor

        PicTextList.BackColor = s.ColourTextList
        LabTextListTextColour.ForeColor = s.ColourTextListText
        LabTextListTextColour.BackColor = PicTextList.BackColor

        LabLinkColour.ForeColor = s.ColourLink
        LabLinkColour.BackColor = PicSubPanel.BackColor

        LabTextListTextPaleColour.ForeColor = s.ColourTextListPaleText
        LabTextListTextPaleColour.BackColor = PicTextList.BackColor


        labColourDataGridCellBackground.BackColor = s.ColourDataGridCellBackground
        labColourDataGridCellText.ForeColor = s.ColourDataGridCellText
        labColourDataGridCellText.BackColor = labColourDataGridCellBackground.BackColor

        labColourDataGridRowHighlight.BackColor = s.ColourDataGridRowHighlight

        labColourDisabled.ForeColor = s.ColourDisabled
        labColourDisabled.BackColor = PicSubPanel.BackColor

        labColourTextTreeMale.ForeColor = s.ColourTextTreeMale
        labColourTextTreeMale.BackColor = PicTextList.BackColor

        labColourTextTreeFemale.ForeColor = s.ColourTextTreeFemale
        labColourTextTreeFemale.BackColor = PicTextList.BackColor

        labButtonText.ForeColor = s.ColourButtonText
        ' Button style 0 shows the system control colour, 1 shows the form colour, and any other
        ' value shows the scheme's own button background; ApplyChange uses the same rule for its
        ' contrast check.
        labButtonText.BackColor = IIf(s.ButtonStyle = 0, SystemColors.Control, IIf(s.ButtonStyle = 1, s.ColourForm, s.ColourButtonBackGround))

        chkFlatStyle.Checked = s.FlatStyle

        ' This raises cmbButtonStyle_SelectedIndexChanged, which shows or hides the background
        ' swatch before its InDisplay check returns.
        cmbButtonStyle.SelectedIndex = s.ButtonStyle

        labColourButtonBackground.BackColor = IIf(s.ButtonStyle = 0, SystemColors.Control, IIf(s.ButtonStyle = 1, s.ColourForm, s.ColourButtonBackGround))

		chkComboBorder.Checked = s.ComboBorder


		chkComboBorderHighlight.Checked = s.ComboBorderHighlight

		cmdShare.Enabled = True

		InDisplay = False

	End Sub

	''' <summary>
	''' ApplyChange can return early at the contrast prompt, and the form still closes afterwards.
	''' </summary>
	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		ApplyChange(True)


		Me.Close()

	End Sub

	Private Sub cmdApply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
		ApplyChange(False)
	End Sub

	''' <summary>
	''' OKButton is True for OK. In that case the dialog is hidden rather than restyled, because it
	''' is about to close; for Apply the dialog is restyled and its swatches are redrawn.
	''' </summary>
	Private Sub ApplyChange(ByVal OKButton As Boolean)

		Dim SelectedScheme As clsColourScheme = CType(ddlScheme.SelectedItem, clsColourScheme)


		Dim ButtonBackground As Color = IIf(SelectedScheme.ButtonStyle = 0, SystemColors.Control, IIf(SelectedScheme.ButtonStyle = 1, SelectedScheme.ColourForm, SelectedScheme.ColourButtonBackGround))
		Dim ContrastRatio As Double = CalculateContrastRatio(SelectedScheme.ColourButtonText, ButtonBackground)


		' For example, white text on a mid grey of 128,128,128 gives a ratio of about 3.95, which
		' is below 4.5, so the user is asked; any answer but Yes returns before anything is
		' stored.
		If ContrastRatio < 4.5 Then
			' The contrast ratio is less than 4.5, indicating that the colors do not meet accessibility standards
			If ASMessageBox("The chosen colours for the button text and the button background may make the text difficult to read. Are you sure you want to apply this colour scheme?", "Ancestral Sources - Customise", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, Nothing) <> Windows.Forms.DialogResult.Yes Then Exit Sub
		End If


		' The stored list changes only when a scheme titled Custom is selected and an edited copy
		' exists. The old stored custom scheme is then replaced by the copy, and the copy is added
		' only once even if Apply is pressed repeatedly.
		If SelectedScheme.Title = "Custom" Then
			If CurrentCustomScheme IsNot Nothing Then

				If ExistingCustomScheme IsNot Nothing Then
					AncestralSourcesGlobals.Opt.ColourSchemes.Remove(ExistingCustomScheme)
				End If


				If Not AncestralSourcesGlobals.Opt.ColourSchemes.Contains(CurrentCustomScheme) Then
					AncestralSourcesGlobals.Opt.ColourSchemes.Add(CurrentCustomScheme)
				End If
			End If

		Else
			' Applying any other scheme drops the edited copy, so the next edit starts a fresh
			' copy of whatever is then selected.
			CurrentCustomScheme = Nothing
		End If


		' The global scheme is set before the forms are recoloured, since SetColours reads it.
		AncestralSourcesGlobals.ColourSchemeCurrent = SelectedScheme
		AncestralSourcesGlobals.ColourSchemeCurrent.SaveToSettings(AncestralSourcesGlobals.Opt)

		LoadColoursMainForm()
		SetColours()

		' The image form is recoloured only when it exists and is visible.
		If Not AncestralSourcesGlobals.ImageForm Is Nothing Then
			If AncestralSourcesGlobals.ImageForm.Visible Then
				AncestralSourcesGlobals.ImageForm.SetColours()
			End If
		End If

		ChangeApplied = True

		' Fonts and the toolbar are rebuilt only when the chosen font differs in size, name or
		' style from the last applied one, or when the toolbar choice differs from the stored
		' setting.
		If (chosenfont.Size <> AppliedFont.Size) Or (chosenfont.Name <> AppliedFont.Name) Or (chosenfont.Style <> AppliedFont.Style) Or (AncestralSourcesGlobals.Opt.GetIntegerValue("ToolbarSize", "00") <> ddlToobarSize.SelectedIndex) Then
			AncestralSourcesGlobals.ASFont = chosenfont
			AppliedFont = AncestralSourcesGlobals.ASFont
			' Size is stored as a string of SizeInPoints and style as its integer value; Cancel
			' writes the same three keys when restoring.
			AncestralSourcesGlobals.Opt.SetStringValue("FontName", AncestralSourcesGlobals.ASFont.Name, "00", True, True)
			AncestralSourcesGlobals.Opt.SetStringValue("FontSize", AncestralSourcesGlobals.ASFont.SizeInPoints.ToString, "00", True, True)
			AncestralSourcesGlobals.Opt.SetIntegerValue("FontStyle", AncestralSourcesGlobals.ASFont.Style, "00", True, True)
			AncestralSourcesGlobals.Opt.SetIntegerValue("ToolbarSize", ddlToobarSize.SelectedIndex, "00", True, True)

			' The main form leaves the maximised state while its toolbar and font change, and is
			' maximised again afterwards.
			Dim Maximised As Boolean = False
			If frmMain.WindowState = FormWindowState.Maximized Then
				frmMain.WindowState = FormWindowState.Normal
				Maximised = True
			End If
			' The new toolbar size was saved to the options above; UpdateToolbarSize is given only
			' the toolbar control.
			UpdateToolbarSize(frmMain.tstMainToolbar)
			frmMain.tstMainToolbar.Parent.PerformLayout()

			If OKButton = False Then
				' Each SetFormFont call on a form is placed between moving that form to the
				' primary monitor and moving it back.
				MoveFormToPrimaryMonitorIfRequired(Me)
				SetFormFont(Me, AncestralSourcesGlobals.ASFont, False)
				MoveFormFromPrimaryMonitorIfRequired(Me)
				DisplaySchemeColours(SelectedScheme)
			Else
				' For OK the dialog is hidden before the main form is restyled, and cmdOK_Click
				' closes it afterwards.
				Me.Hide()
			End If

			MoveFormToPrimaryMonitorIfRequired(frmMain)
			SetFormFont(frmMain, AncestralSourcesGlobals.ASFont, False)
			MoveFormFromPrimaryMonitorIfRequired(frmMain)
			If Maximised Then frmMain.WindowState = FormWindowState.Maximized

			If Not AncestralSourcesGlobals.ImageForm Is Nothing Then
				If AncestralSourcesGlobals.ImageForm.Visible Then
					If AncestralSourcesGlobals.ImageForm.WindowState = FormWindowState.Maximized Then AncestralSourcesGlobals.ImageForm.WindowState = FormWindowState.Normal
					MoveFormToPrimaryMonitorIfRequired(AncestralSourcesGlobals.ImageForm)
					SetFormFont(AncestralSourcesGlobals.ImageForm, AncestralSourcesGlobals.ASFont, False)
					MoveFormFromPrimaryMonitorIfRequired(AncestralSourcesGlobals.ImageForm)
				End If
			End If

			' performResize is public and is never reset here, so it stays True for this instance
			' once a font or toolbar change has been applied.
			performResize = True
			ChangeAppliedFont = True
		Else
			' Font and toolbar are unchanged, so the current font is passed with True to this
			' dialog, the main form and a visible image form.
			SetFormFont(Me, AncestralSourcesGlobals.ASFont, True)
			SetFormFont(frmMain, AncestralSourcesGlobals.ASFont, True)
			If Not AncestralSourcesGlobals.ImageForm Is Nothing Then
				If AncestralSourcesGlobals.ImageForm.Visible Then
					SetFormFont(AncestralSourcesGlobals.ImageForm, AncestralSourcesGlobals.ASFont, True)
				End If
			End If

		End If

		' After Apply, the swatches are redrawn from the scheme that was applied.
		If OKButton = False Then DisplaySchemeColours(SelectedScheme)

	End Sub

	''' <summary>
	''' Cancel always makes the original scheme current again. Recolouring and resaving happen only
	''' if some Apply went through, because an edit that was never applied changed nothing global.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

		AncestralSourcesGlobals.ColourSchemeCurrent = OriginalScheme

		If ChangeApplied Then
			LoadColoursMainForm()
			' Apply also saved its scheme and recoloured the text boxes and lists through SetFormFont, so both
			' are put back the same way.
			AncestralSourcesGlobals.ColourSchemeCurrent.SaveToSettings(AncestralSourcesGlobals.Opt)
			SetFormFont(frmMain, AncestralSourcesGlobals.ASFont, True)
			' Font, style, size and toolbar size are put back only if an Apply had changed them;
			' the original font is the one captured when the form was created.
			If ChangeAppliedFont = True Then
				AncestralSourcesGlobals.ASFont = originalfont
				AncestralSourcesGlobals.Opt.SetStringValue("FontName", AncestralSourcesGlobals.ASFont.Name, "00", True, True)
				AncestralSourcesGlobals.Opt.SetStringValue("FontSize", AncestralSourcesGlobals.ASFont.SizeInPoints.ToString, "00", True, True)
				AncestralSourcesGlobals.Opt.SetIntegerValue("FontStyle", AncestralSourcesGlobals.ASFont.Style, "00", True, True)
				MoveFormToPrimaryMonitorIfRequired(frmMain)
				SetFormFont(frmMain, AncestralSourcesGlobals.ASFont, False)
				' The toolbar size is written back before UpdateToolbarSize runs, in the same
				' order as in ApplyChange.
				AncestralSourcesGlobals.Opt.SetIntegerValue("ToolbarSize", OriginalToolbarSize, "00", True, True)
				UpdateToolbarSize(frmMain.tstMainToolbar)
				frmMain.tstMainToolbar.Parent.PerformLayout()
				MoveFormFromPrimaryMonitorIfRequired(frmMain)
			End If
			' A visible image form is recoloured for the restored scheme, and given the restored
			' font if the font had changed.
			If Not AncestralSourcesGlobals.ImageForm Is Nothing Then
				If AncestralSourcesGlobals.ImageForm.Visible Then
					AncestralSourcesGlobals.ImageForm.SetColours()
					If ChangeAppliedFont = True Then
						MoveFormToPrimaryMonitorIfRequired(AncestralSourcesGlobals.ImageForm)
						SetFormFont(AncestralSourcesGlobals.ImageForm, AncestralSourcesGlobals.ASFont, False)
						MoveFormFromPrimaryMonitorIfRequired(AncestralSourcesGlobals.ImageForm)
					End If
				End If
			End If
		End If

		Me.Close()

	End Sub

	Private Sub PicFormPanelSubPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicSubPanel.Click, PicPanel.Click, PicForm.Click, LabTextColour.Click, PicTextList.Click, LabTextListTextColour.Click, LabLinkColour.Click, labColourDataGridCellText.Click, labColourDataGridCellBackground.Click, labColourDisabled.Click, labColourDataGridRowHighlight.Click, labColourTextTreeMale.Click, labColourTextTreeFemale.Click, labButtonText.Click, labColourButtonBackground.Click, LabTextListTextPaleColour.Click
		'Rather than writing 16 different procedures, determine which
		'control has been clicked and put its colours in the colour
		'dialog box. If the user chooses a new colour, see which
		'name control it is and assign appropriately

		Dim DefaultColour As Color
		Dim Name As String

		' Picture boxes start the dialog at their background colour. Labels whose name contains
		' Text or Link, and labColourDisabled, start at their text colour. The remaining labels
		' (grid cell background, row highlight and button background) start at their background.
		If TypeOf (sender) Is PictureBox Then
			DefaultColour = CType(sender, PictureBox).BackColor
			Name = CType(sender, PictureBox).Name
		Else
			Name = CType(sender, Label).Name
			'For the texts, we want to default back to the texts colour
			If Name.Contains("Text") Or Name.Contains("Link") Or Name = "labColourDisabled" Then
				DefaultColour = CType(sender, Label).ForeColor
			Else
				DefaultColour = CType(sender, Label).BackColor
			End If
		End If


		ColorDialog1.Color = DefaultColour

		With ColorDialog1

			' The dialog's sixteen custom-colour slots are filled with the sixteen current swatch
			' colours, so any of them can be reused. RGB packs red into the low byte: pure red
			' 255,0,0 gives 255 and pure blue gives 16711680, which is the layout the dialog
			' expects.
			Dim CustomColours(15) As Integer

			CustomColours(0) = RGB(PicForm.BackColor.R, PicForm.BackColor.G, PicForm.BackColor.B)
			CustomColours(1) = RGB(PicPanel.BackColor.R, PicPanel.BackColor.G, PicPanel.BackColor.B)
			CustomColours(2) = RGB(PicSubPanel.BackColor.R, PicSubPanel.BackColor.G, PicSubPanel.BackColor.B)
			CustomColours(3) = RGB(LabTextColour.ForeColor.R, LabTextColour.ForeColor.G, LabTextColour.ForeColor.B)
			CustomColours(4) = RGB(PicTextList.BackColor.R, PicTextList.BackColor.G, PicTextList.BackColor.B)
			CustomColours(5) = RGB(LabTextListTextColour.ForeColor.R, LabTextListTextColour.ForeColor.G, LabTextListTextColour.ForeColor.B)
			CustomColours(6) = RGB(LabLinkColour.ForeColor.R, LabLinkColour.ForeColor.G, LabLinkColour.ForeColor.B)
			CustomColours(7) = RGB(LabTextListTextPaleColour.ForeColor.R, LabTextListTextPaleColour.ForeColor.G, LabTextListTextPaleColour.ForeColor.B)
			CustomColours(8) = RGB(labColourDataGridCellBackground.BackColor.R, labColourDataGridCellBackground.BackColor.G, labColourDataGridCellBackground.BackColor.B)
			CustomColours(9) = RGB(labColourDataGridCellText.ForeColor.R, labColourDataGridCellText.ForeColor.G, labColourDataGridCellText.ForeColor.B)
			CustomColours(10) = RGB(labColourDataGridRowHighlight.BackColor.R, labColourDataGridRowHighlight.BackColor.G, labColourDataGridRowHighlight.BackColor.B)
			CustomColours(11) = RGB(labColourDisabled.ForeColor.R, labColourDisabled.ForeColor.G, labColourDisabled.ForeColor.B)
			CustomColours(12) = RGB(labColourTextTreeMale.ForeColor.R, labColourTextTreeMale.ForeColor.G, labColourTextTreeMale.ForeColor.B)
			CustomColours(13) = RGB(labColourTextTreeFemale.ForeColor.R, labColourTextTreeFemale.ForeColor.G, labColourTextTreeFemale.ForeColor.B)
			CustomColours(14) = RGB(labButtonText.ForeColor.R, labButtonText.ForeColor.G, labButtonText.ForeColor.B)
			CustomColours(15) = RGB(labColourButtonBackground.BackColor.R, labColourButtonBackground.BackColor.G, labColourButtonBackground.BackColor.B)

			.CustomColors = CustomColours

			.FullOpen = True

			' The dialog result is not checked. Because Color was preset to the starting colour,
			' cancelling leaves the two colours equal and nothing below runs.
			.ShowDialog()
			Dim NewColour As Color = .Color


			'If the user chose a new colour, create a new scheme 
			If Not DefaultColour = NewColour Then

				 ' The first edit copies the selected scheme, puts the copy in the drop-down in
				 ' place of the stored custom scheme, and reuses it for later edits.
				 If CurrentCustomScheme Is Nothing Then
					CurrentCustomScheme = New AncestralSourcesGlobals.clsColourScheme(CType(ddlScheme.SelectedItem, clsColourScheme))

					If Not ExistingCustomScheme Is Nothing Then
						ddlScheme.Items.Remove(ExistingCustomScheme)
					End If

					ddlScheme.Items.Add(CurrentCustomScheme)

				End If

				' Each control name maps to exactly one scheme colour; a name not in this chain
				' changes nothing in the scheme.
				If Name = "PicForm" Then
					CurrentCustomScheme.ColourForm = ColorDialog1.Color
				ElseIf Name = "PicPanel" Then
					CurrentCustomScheme.ColourPanel = ColorDialog1.Color
				ElseIf Name = "PicSubPanel" Then
					CurrentCustomScheme.ColourSubPanel = ColorDialog1.Color
				ElseIf Name = "LabTextColour" Then
					CurrentCustomScheme.ColourText = ColorDialog1.Color
				ElseIf Name = "PicTextList" Then
					CurrentCustomScheme.ColourTextList = ColorDialog1.Color
				ElseIf Name = "LabTextListTextColour" Then
					CurrentCustomScheme.ColourTextListText = ColorDialog1.Color
				ElseIf Name = "LabLinkColour" Then
					CurrentCustomScheme.ColourLink = ColorDialog1.Color
				ElseIf Name = "LabTextListTextPaleColour" Then
					CurrentCustomScheme.ColourTextListPaleText = ColorDialog1.Color
				ElseIf Name = "labColourDataGridCellBackground" Then
					CurrentCustomScheme.ColourDataGridCellBackground = ColorDialog1.Color
				ElseIf Name = "labColourDataGridCellText" Then
					CurrentCustomScheme.ColourDataGridCellText = ColorDialog1.Color
				ElseIf Name = "labColourDataGridRowHighlight" Then
					CurrentCustomScheme.ColourDataGridRowHighlight = ColorDialog1.Color
				ElseIf Name = "labColourDisabled" Then
					CurrentCustomScheme.ColourDisabled = ColorDialog1.Color
				ElseIf Name = "labColourTextTreeMale" Then
					CurrentCustomScheme.ColourTextTreeMale = ColorDialog1.Color
				ElseIf Name = "labColourTextTreeFemale" Then
					CurrentCustomScheme.ColourTextTreeFemale = ColorDialog1.Color
				ElseIf Name = "labButtonText" Then
					CurrentCustomScheme.ColourButtonText = ColorDialog1.Color
				ElseIf Name = "labColourButtonBackground" Then
					CurrentCustomScheme.ColourButtonBackGround = ColorDialog1.Color
				End If

				' Only the clicked sample is repainted here. Text labels take their background
				' again from the scheme, and a new text-list colour also becomes the background of
				' the list text sample.
				If Name = "LabTextColour" Then
					LabTextColour.BackColor = CurrentCustomScheme.ColourSubPanel
					LabTextColour.ForeColor = CurrentCustomScheme.ColourText
				ElseIf Name = "LabTextListTextColour" Then
					LabTextListTextColour.BackColor = CurrentCustomScheme.ColourTextList
					LabTextListTextColour.ForeColor = CurrentCustomScheme.ColourTextListText
				ElseIf Name = "LabLinkColour" Then
					LabLinkColour.BackColor = CurrentCustomScheme.ColourSubPanel
					LabLinkColour.ForeColor = CurrentCustomScheme.ColourLink
				ElseIf Name = "PicTextList" Then
					PicTextList.BackColor = ColorDialog1.Color
					LabTextListTextColour.BackColor = ColorDialog1.Color
				ElseIf Name = "LabTextListTextPaleColour" Then
					LabTextListTextPaleColour.BackColor = CurrentCustomScheme.ColourTextList
					LabTextListTextPaleColour.ForeColor = CurrentCustomScheme.ColourTextListPaleText
				ElseIf Name = "labColourDataGridCellText" Then
					labColourDataGridCellText.BackColor = CurrentCustomScheme.ColourDataGridCellBackground
					labColourDataGridCellText.ForeColor = CurrentCustomScheme.ColourDataGridCellText
				ElseIf Name = "labColourDisabled" Then
					labColourDisabled.BackColor = CurrentCustomScheme.ColourSubPanel
					labColourDisabled.ForeColor = CurrentCustomScheme.ColourDisabled
				ElseIf Name = "labColourTextTreeMale" Then
					labColourTextTreeMale.BackColor = CurrentCustomScheme.ColourTextList
					labColourTextTreeMale.ForeColor = CurrentCustomScheme.ColourTextTreeMale
				ElseIf Name = "labColourTextTreeFemale" Then
					labColourTextTreeFemale.BackColor = CurrentCustomScheme.ColourTextList
					labColourTextTreeFemale.ForeColor = CurrentCustomScheme.ColourTextTreeFemale
				ElseIf Name = "labButtonText" Then
					' Same rule as the button style: index 2 uses the button background swatch, 1
					' uses the form swatch, and anything else uses the system control colour.
					labButtonText.BackColor = IIf(cmbButtonStyle.SelectedIndex = 2, labColourButtonBackground.BackColor, IIf(cmbButtonStyle.SelectedIndex = 1, PicForm.BackColor, SystemColors.Control))
					labButtonText.ForeColor = CurrentCustomScheme.ColourButtonText
				ElseIf Name = "labColourButtonBackground" Then
					labButtonText.BackColor = ColorDialog1.Color
					labColourButtonBackground.BackColor = ColorDialog1.Color
				Else
					' The remaining controls are the form, panel and sub-panel pictures and the
					' grid background and highlight labels; each shows its colour as a background.
					sender.BackColor = ColorDialog1.Color
				End If

				' Selecting the copy when it is not already selected raises SelectedIndexChanged,
				' which redraws every swatch from the copy.
				If ddlScheme.SelectedItem IsNot CurrentCustomScheme Then ddlScheme.SelectedItem = CurrentCustomScheme


			End If
		End With

	End Sub

	''' <summary>
	''' Opens the font dialog at the global font, limited to existing fonts that are neither
	''' vertical nor vector, with no effects or colour choice.
	''' </summary>
	Private Sub cmdFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFont.Click
		FontDialog1.Font = AncestralSourcesGlobals.ASFont
		FontDialog1.FontMustExist = True
		FontDialog1.AllowVerticalFonts = False
		FontDialog1.AllowVectorFonts = False
		FontDialog1.ShowEffects = False
		FontDialog1.ShowColor = False
		Try

			If FontDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
				' Only the name, the style and the size rounded to whole points are kept, so 11.4
				' points becomes 11. The font is only previewed on the text samples here;
				' ApplyChange applies it.
				chosenfont = New System.Drawing.Font(FontDialog1.Font.Name, CSng(Math.Round(FontDialog1.Font.SizeInPoints, 0)), FontDialog1.Font.Style)
				LabTextColour.Font = chosenfont
				LabTextListTextColour.Font = chosenfont
				LabLinkColour.Font = chosenfont
				LabTextListTextPaleColour.Font = chosenfont
				labButtonText.Font = chosenfont
				labColourDataGridCellText.Font = chosenfont
				labColourTextTreeMale.Font = chosenfont
				labColourTextTreeFemale.Font = chosenfont
				labColourDisabled.Font = chosenfont
				DisplayFontName()
			End If
		Catch ex As Exception
			' Any failure while showing the dialog or previewing the font is reported in a message
			' box, and the form stays open.
			ASMessageBox("There was an error setting the font: " & ex.Message, "Ancestral Sources - Customise", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
		End Try

	End Sub

	''' <summary>
	''' Describes chosenfont in chosenfont itself; a 12-point font reads as its name followed by ",
	''' size 12".
	''' </summary>
	Private Sub DisplayFontName()
		LabFont.Text = chosenfont.Name & ", size " & Math.Round(chosenfont.SizeInPoints).ToString
		LabFont.Font = chosenfont

	End Sub

	''' <summary>
	''' Copies the selected scheme to the clipboard as one comma-separated line of 21 fields. The
	''' fields are the quoted title, 16 colours as signed ARGB integers, the button style number and
	''' three True or False flags; opaque white, for instance, is written as -1.
	''' </summary>
	Private Sub cmdShare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShare.Click
		Dim s As clsColourScheme = CType(ddlScheme.SelectedItem, clsColourScheme)

		Clipboard.SetText("""" & s.Title & """," & _
			CStr(s.ColourForm.ToArgb) & "," & _
			CStr(s.ColourPanel.ToArgb) & "," & _
			CStr(s.ColourSubPanel.ToArgb) & "," & _
			CStr(s.ColourText.ToArgb) & "," & _
			CStr(s.ColourTextList.ToArgb) & "," & _
			CStr(s.ColourTextListText.ToArgb) & "," & _
			CStr(s.ColourLink.ToArgb) & "," & _
			CStr(s.ColourTextListPaleText.ToArgb) & "," & _
			CStr(s.ColourDataGridCellBackground.ToArgb) & "," & _
			CStr(s.ColourDataGridCellText.ToArgb) & "," & _
			CStr(s.ColourDataGridRowHighlight.ToArgb) & "," & _
		 CStr(s.ColourDisabled.ToArgb) & "," & _
		 CStr(s.ColourTextTreeMale.ToArgb) & "," & _
		 CStr(s.ColourTextTreeFemale.ToArgb) & "," & _
		 CStr(s.ColourButtonText.ToArgb) & "," & _
		 CStr(s.ColourButtonBackGround.ToArgb) & "," & _
		 CStr(s.ButtonStyle) & "," & _
		 IIf(s.FlatStyle, "True", "False") & "," &
		 IIf(s.ComboBorder, "True", "False") & "," &
		 IIf(s.ComboBorderHighlight, "True", "False")
		 )

		ASMessageBox("Your current colour settings have been copied into the clipboard. Please paste into an email, together with a suggested colour scheme name and send to schemes@colour-share.example", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)

	End Sub

	Private Sub chkFlatStyle_CheckedChanged(sender As Object, e As EventArgs) Handles chkFlatStyle.CheckedChanged

		' A change made by the user becomes an edit of the custom copy, created from the selected
		' scheme if needed, in the same way as a colour click.
		If InDisplay Then Exit Sub


		If CurrentCustomScheme Is Nothing Then
			CurrentCustomScheme = New AncestralSourcesGlobals.clsColourScheme(CType(ddlScheme.SelectedItem, clsColourScheme))
			If Not ExistingCustomScheme Is Nothing Then
				ddlScheme.Items.Remove(ExistingCustomScheme)
			End If
			ddlScheme.Items.Add(CurrentCustomScheme)
		End If

		CurrentCustomScheme.FlatStyle = chkFlatStyle.Checked
		If ddlScheme.SelectedItem IsNot CurrentCustomScheme Then ddlScheme.SelectedItem = CurrentCustomScheme

	End Sub

	Private Sub cmbButtonStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbButtonStyle.SelectedIndexChanged

		' The background swatch and its caption are shown only for style 2 and above, where
		' buttons have their own background colour. This runs even during display, so the swatch
		' follows each scheme that is shown.
		If cmbButtonStyle.SelectedIndex <= 1 Then
			lblButtonBackgroundCaption.Visible = False
			labColourButtonBackground.Visible = False
		Else
			lblButtonBackgroundCaption.Visible = True
			labColourButtonBackground.Visible = True


		End If

		If InDisplay Then Exit Sub


		' Creates the copy from the selected scheme on the first edit and adds it to the
		' drop-down, then stores the chosen style index on it.
		If CurrentCustomScheme Is Nothing Then
			CurrentCustomScheme = New AncestralSourcesGlobals.clsColourScheme(CType(ddlScheme.SelectedItem, clsColourScheme))
			ddlScheme.Items.Add(CurrentCustomScheme)
		End If

		CurrentCustomScheme.ButtonStyle = cmbButtonStyle.SelectedIndex
		If ddlScheme.SelectedItem IsNot CurrentCustomScheme Then ddlScheme.SelectedItem = CurrentCustomScheme

	End Sub


	''' <summary>
	''' Divides the lighter colour's luminance by the darker's, each plus 0.05, so the result runs
	''' from 1 for equal colours to 21 for white against black. The swap keeps the result at least 1
	''' whichever order the colours are passed in.
	''' </summary>
	Public Shared Function CalculateContrastRatio(ByVal color1 As Color, ByVal color2 As Color) As Double
		Dim luminance1 As Double = GetLuminance(color1)
		Dim luminance2 As Double = GetLuminance(color2)

		If luminance1 < luminance2 Then
			Dim temp As Double = luminance1
			luminance1 = luminance2
			luminance2 = temp
		End If

		Return (luminance1 + 0.05) / (luminance2 + 0.05)
	End Function

	''' <summary>
	''' Turns each 0 to 255 channel into a linear light value, using a straight division for very
	''' dark values and a power curve above that, then weights green most and blue least. Mid grey
	''' 128 gives 0.502, which the curve turns into about 0.216, so its luminance is about 0.216.
	''' </summary>
	Private Shared Function GetLuminance(ByVal colour As Color) As Double
		Dim r As Double = colour.R / 255.0
		Dim g As Double = colour.G / 255.0
		Dim b As Double = colour.B / 255.0

		r = If(r <= 0.03928, r / 12.92, Math.Pow((r + 0.055) / 1.055, 2.4))
		g = If(g <= 0.03928, g / 12.92, Math.Pow((g + 0.055) / 1.055, 2.4))
		b = If(b <= 0.03928, b / 12.92, Math.Pow((b + 0.055) / 1.055, 2.4))

		Return 0.2126 * r + 0.7152 * g + 0.0722 * b
	End Function

	Private Sub chkComboBorder_CheckedChanged(sender As Object, e As EventArgs) Handles chkComboBorder.CheckedChanged

		' Stores the combo border setting on the custom copy, creating and selecting the copy when
		' needed, as the other edit handlers do.
		If InDisplay Then Exit Sub


		If CurrentCustomScheme Is Nothing Then
			CurrentCustomScheme = New AncestralSourcesGlobals.clsColourScheme(CType(ddlScheme.SelectedItem, clsColourScheme))
			ddlScheme.Items.Add(CurrentCustomScheme)
		End If

		CurrentCustomScheme.ComboBorder = chkComboBorder.Checked
		If ddlScheme.SelectedItem IsNot CurrentCustomScheme Then ddlScheme.SelectedItem = CurrentCustomScheme

	End Sub

	Private Sub chkComboBorderHighlight_CheckedChanged(sender As Object, e As EventArgs) Handles chkComboBorderHighlight.CheckedChanged

		' Stores the combo border highlight setting on the custom copy in the same way, skipping
		' changes made while a scheme is being displayed.
		If InDisplay Then Exit Sub


		If CurrentCustomScheme Is Nothing Then
			CurrentCustomScheme = New AncestralSourcesGlobals.clsColourScheme(CType(ddlScheme.SelectedItem, clsColourScheme))
			ddlScheme.Items.Add(CurrentCustomScheme)
		End If

		CurrentCustomScheme.ComboBorderHighlight = chkComboBorderHighlight.Checked
		If ddlScheme.SelectedItem IsNot CurrentCustomScheme Then ddlScheme.SelectedItem = CurrentCustomScheme

	End Sub

End Class
