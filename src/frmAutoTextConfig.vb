''' <summary>
''' A settings form for the auto-text editor's colours, annotation italics and font. On load it
''' reads the stored colours into the ForeColor of eight sample labels and reads the two check boxes
''' and the stored font, so the labels and checkboxes hold the pending state while the form is open.
''' Clicking a label, the reset button or the font button changes only that on-form state. Only the
''' OK button calls SaveSettings, which writes everything back through Opt; closing the form any
''' other way leaves the stored options unchanged.
''' </summary>
Public Class frmAutoTextConfig

    ''' <summary>
    ''' Working font shown in LabFont and saved on OK; Load overwrites this starting value with
    ''' originalfont.
    ''' </summary>
    Private chosenfont As Font = ASFont
    ''' <summary>
    ''' Built when the form instance is created, from the stored font name and size that
    ''' SaveSettings writes.
    ''' </summary>
    Private originalfont As New Font(Opt.GetStringValue("FontAutoTextEditor", "00"), Opt.GetStringValue("FontSizeAutoTextEditor", "00"))

    Private Sub frmAutoTextConfig_Load(sender As Object, e As EventArgs) Handles Me.Load

        SetColours()
        SetFormFont(Me, ASFont, False)

        SetIcon(Me)
        DisplayOriginalConfigColours()

        ' Starts from the stored editor font, so pressing OK without picking a font writes the
        ' same name and size back.
        chosenfont = originalfont
        DisplayFontName()

    End Sub

    Private Sub SetColours()

        Me.BackColor = ColourSchemeCurrent.ColourForm
        panMain.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    Private Sub DisplayOriginalConfigColours()

        ' A white background behind every sample label keeps each foreground colour readable as a
        ' preview.
        LabTextColour.BackColor = Color.White
        LabKeywordColour.BackColor = Color.White
        LabFunctionColour.BackColor = Color.White
        LabAnnotationColour.BackColor = Color.White
        LabNest1Colour.BackColor = Color.White
        LabNest2Colour.BackColor = Color.White
        LabNest3Colour.BackColor = Color.White
        LabNest4Colour.BackColor = Color.White

        ' FromArgb reverses the ToArgb value that SaveSettings stores, so the alpha and RGB values
        ' come back as they were saved.
        LabTextColour.ForeColor = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextText", "00"))
        LabKeywordColour.ForeColor = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextKeyword", "00"))
        LabFunctionColour.ForeColor = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextFunction", "00"))
        LabAnnotationColour.ForeColor = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextAnnotation", "00"))
        LabNest1Colour.ForeColor = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextFunctionNest1", "00"))
        LabNest2Colour.ForeColor = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextFunctionNest2", "00"))
        LabNest3Colour.ForeColor = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextFunctionNest3", "00"))
        LabNest4Colour.ForeColor = Color.FromArgb(Opt.GetIntegerValue("ColourAutoTextFunctionNest4", "00"))

        ' Assigning Checked raises chkNesting_CheckedChanged only when the value differs, and that
        ' handler sets the nest labels' Enabled state.
        chkNesting.Checked = Opt.GetBooleanValue("ColourAutoTextFunctionNesting", "00")
        chkAnnotationItalic.Checked = Opt.GetBooleanValue("AnnotationItalic", "00")

    End Sub

    Private Sub SaveSettings()

        ' Each label's ForeColor is the pending colour, saved as its full ARGB integer.
        Opt.SetIntegerValue("ColourAutoTextText", LabTextColour.ForeColor.ToArgb, "00", True, True)
        Opt.SetIntegerValue("ColourAutoTextKeyword", LabKeywordColour.ForeColor.ToArgb, "00", True, True)
        Opt.SetIntegerValue("ColourAutoTextFunction", LabFunctionColour.ForeColor.ToArgb, "00", True, True)
        Opt.SetIntegerValue("ColourAutoTextAnnotation", LabAnnotationColour.ForeColor.ToArgb(), "00", True, True)
        Opt.SetIntegerValue("ColourAutoTextFunctionNest1", LabNest1Colour.ForeColor.ToArgb, "00", True, True)
        Opt.SetIntegerValue("ColourAutoTextFunctionNest2", LabNest2Colour.ForeColor.ToArgb, "00", True, True)
        Opt.SetIntegerValue("ColourAutoTextFunctionNest3", LabNest3Colour.ForeColor.ToArgb, "00", True, True)
        Opt.SetIntegerValue("ColourAutoTextFunctionNest4", LabNest4Colour.ForeColor.ToArgb, "00", True, True)
        Opt.SetBooleanValue("ColourAutoTextFunctionNesting", chkNesting.Checked, "00", True, True)

        Opt.SetStringValue("FontAutoTextEditor", chosenfont.Name, "00", True, True)
        ' The size is stored as text and turned back into a number when originalfont is built.
        Opt.SetStringValue("FontSizeAutoTextEditor", chosenfont.SizeInPoints.ToString, "00", True, True)

        Opt.SetBooleanValue("AnnotationItalic", chkAnnotationItalic.Checked, "00", True, True)

    End Sub

    Private Sub chkNesting_CheckedChanged(sender As Object, e As EventArgs) Handles chkNesting.CheckedChanged

        ' The four nest colours can only be picked while nesting colours are switched on.
        LabNest1Colour.Enabled = chkNesting.Checked
        LabNest2Colour.Enabled = chkNesting.Checked
        LabNest3Colour.Enabled = chkNesting.Checked
        LabNest4Colour.Enabled = chkNesting.Checked

    End Sub

    Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click

        ' Defaults only change the labels; nothing is stored until OK runs SaveSettings.
        LabTextColour.ForeColor = Color.Black

        LabKeywordColour.ForeColor = Color.Purple
        LabFunctionColour.ForeColor = Color.Red
        LabNest1Colour.ForeColor = Color.Green
        LabNest2Colour.ForeColor = Color.DarkOrange
        LabNest3Colour.ForeColor = Color.Blue
        LabNest4Colour.ForeColor = Color.DarkGoldenrod

        ' Setting this to True re-enables the nest labels through chkNesting_CheckedChanged if the
        ' box was off.
        chkNesting.Checked = True

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        SaveSettings()
        Me.Close()

    End Sub

    ''' <summary>
    ''' One handler serves all eight sample labels; sender says which label was clicked.
    ''' </summary>
    Private Sub LabColour_Click(sender As Object, e As EventArgs) Handles LabTextColour.Click, _
                                                                          LabKeywordColour.Click, _
                                                                          LabFunctionColour.Click, _
                                                                          LabAnnotationColour.Click, _
                                                                          LabNest1Colour.Click, _
                                                                          LabNest2Colour.Click, _
                                                                          LabNest3Colour.Click, _
                                                                          LabNest4Colour.Click



        Dim oldcolour As Color = CType(sender, Label).ForeColor
        Dim labelname As String = CType(sender, Label).Name

        ' The dialog opens on the label's current colour, so the comparison below can detect no
        ' change.
        ColorDialog1.Color = oldcolour
        ' CustomColors takes red-low integers, not ToArgb values, hence GetRGB; for example
        ' Color.Red gives 255 here.
        ColorDialog1.CustomColors = {GetRGB(Color.Black), GetRGB(Color.Purple), GetRGB(Color.Red), GetRGB(Color.Green), GetRGB(Color.DarkOrange), GetRGB(Color.Blue), GetRGB(Color.DarkGoldenrod)}
        ColorDialog1.FullOpen = True

        ColorDialog1.ShowDialog()

        ' A cancelled dialog leaves Color as set above, so cancelling also ends here.
        If oldcolour = ColorDialog1.Color Then
            ' Unchanged
            Exit Sub
        End If

        ' The label is matched by control name, so renaming a label means changing its Case
        ' string.
        Select Case labelname

            Case "LabTextColour"
                LabTextColour.ForeColor = ColorDialog1.Color
            Case "LabKeywordColour"
                LabKeywordColour.ForeColor = ColorDialog1.Color
            Case "LabFunctionColour"
                LabFunctionColour.ForeColor = ColorDialog1.Color
            Case "LabAnnotationColour"
                LabAnnotationColour.ForeColor = ColorDialog1.Color
            Case "LabNest1Colour"
                LabNest1Colour.ForeColor = ColorDialog1.Color
            Case "LabNest2Colour"
                LabNest2Colour.ForeColor = ColorDialog1.Color
            Case "LabNest3Colour"
                LabNest3Colour.ForeColor = ColorDialog1.Color
            Case "LabNest4Colour"
                LabNest4Colour.ForeColor = ColorDialog1.Color

        End Select

    End Sub

    Private Function GetRGB(ByVal C As Color) As Integer

        ' RGB packs R + G*256 + B*65536 and drops alpha; for example Purple (128,0,128) gives 128
        ' + 0 + 8388608 = 8388736.
        Return RGB(C.R, C.G, C.B)

    End Function

    Private Sub DisplayFontName()

        ' The size is rounded only for display; for example 11.25 points shows as "size 11", while
        ' SaveSettings stores the exact size.
        LabFont.Text = chosenfont.Name & ", size " & Math.Round(chosenfont.SizeInPoints).ToString
        LabFont.Font = chosenfont

    End Sub

    Private Sub cmdFont_Click(sender As Object, e As EventArgs) Handles cmdFont.Click

        FontDialog1.Font = chosenfont
        ' The dialog offers only sizes from 8 to 20 points.
        FontDialog1.MaxSize = 20
        FontDialog1.MinSize = 8
        FontDialog1.FontMustExist = True
        FontDialog1.AllowVerticalFonts = False
        FontDialog1.AllowVectorFonts = False
        FontDialog1.ShowEffects = False

        ' Errors raised while the dialog runs are reported in a message box, and chosenfont keeps
        ' its earlier value.
        Try

            If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                chosenfont = FontDialog1.Font

                DisplayFontName()

            End If

        Catch ex As Exception
            ASMessageBox("There was an error setting the font: " & ex.Message, "Ancestral Sources - Customise", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, Nothing)
        End Try

    End Sub

    Private Sub FolderBrowserDialog1_HelpRequest(sender As Object, e As EventArgs)

    End Sub

    Private Sub frmAutoTextConfig_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Runs once the form is visible, placing it at the centre of its owner.
        MoveFormToCentre(Me, Me.Owner)
    End Sub

End Class
