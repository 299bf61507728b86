Public Class FrmNoteText
    Inherits System.Windows.Forms.Form

    ' Variables to store based on whether we are dealing with a Source or a Note
    Private _SourceText As Boolean
    Private _RTFModeOn As Boolean
    Private _LinkedIndividuals As Hashtable
    Private _TextToDisplay As String
    Private _CallingForm As Form
    Private _OriginalRTFText As String = ""
    Private _OriginalFHText As String = ""
    Private PrevSourceText As String = ""

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles CmdOK.Click
        ' An OK; store the values in bthe calling form (which depends on its type)

        Dim RTFText As String

        ' Matched against the default form instances; any other sender falls through and OK just
        ' closes.
        If _CallingForm Is frmMain Then
            ' updateing the main form
            ' which mode are we in?
            If _SourceText Then
                'We are dealing with a source
                If _RTFModeOn Then
                    ' In RTF mode the rich text is turned back into GEDCOM text before it is
                    ' stored.
                    RTFText = asRTF.GetGedcomText
                    frmMain.SetSourceText(RTFText, False)
                Else
                    'FH Version, it is just a plain text, so nothing to update
                    frmMain.SetSourceText(txtText.Text, False)
                End If
            Else
                ' We are dealing with a note
                If _RTFModeOn Then
                    RTFText = asRTF.GetGedcomText
                    frmMain.SetSourceNote(RTFText, False)
                Else
                    frmMain.SetSourceNote(txtText.Text, False)
                End If
            End If

        ElseIf _CallingForm Is frmSourceConvert Then
            'We record into the Convert screen which updates its own version of the Source
            If _RTFModeOn Then
                ' Need to set the text to include reverting RTF to Gedcom text
                frmSourceConvert.conRTF.TextPlain = asRTF.GetGedcomText
            Else
                frmSourceConvert.txtOriginal.Text = txtText.Text
            End If
        End If

        Me.Close()
    End Sub

    Private Sub SetColours()
        ' Change the colour scheme of this form to that currently set

        Me.BackColor = ColourSchemeCurrent.ColourForm
        asRTF.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    ''' <summary>
    ''' Call this overload, not the base ShowDialog: it records the caller, the source or note
    ''' choice, the text and the mode before showing. The sender decides where OK writes the result,
    ''' so only frmMain and frmSourceConvert get anything stored.
    ''' </summary>
    Overloads Function ShowDialog(ByVal sender As Object, ByVal SourceText As Boolean, ByVal TextToDisplay As String, ByVal RTFMode As Boolean) As System.Windows.Forms.DialogResult

        ' Setup the form to display
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)

        ResizeControls()

        Call SetColours()

        SetFormFont(Me, ASFont, False)
        SetIcon(Me)

        ' Which form type did it come from
        _CallingForm = sender
        _RTFModeOn = RTFMode

        _SourceText = SourceText
        _TextToDisplay = TextToDisplay

        ' The debug snapshot is taken only in RTF mode with the DebugMode option on; the original
        ' RTF always comes from frmMain's source or note box, whatever the caller.
        If _RTFModeOn And Opt.GetBooleanValue("DebugMode", "00") Then
            If _SourceText Then
                _OriginalRTFText = frmMain.rtfSource.TextRTF
            Else
                _OriginalRTFText = frmMain.rtfNote.TextRTF
            End If
            _OriginalFHText = _TextToDisplay
            lnkDebugMessage.Visible = True
        End If

        Return Me.ShowDialog()

    End Function

    Private Sub FrmNoteText_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        AddDpiHandler(Me, "CmdOK_DpiChangedAfterParent", "DpiChangedAfterParent", CmdOK)
        AddDpiHandler(Me, "CmdOK_DpiChangedBeforeParent", "DpiChangedBeforeParent", CmdOK)

    End Sub


    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        ' Close this form without doing anything
        Me.Close()

    End Sub

    Private Sub txtText_TextChanged(sender As Object, e As EventArgs) Handles txtText.TextChanged

    End Sub

    Private Sub FrmNoteText_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        ' If I have the focus, and the RTF is active, then make sure its toolstrip is there
        If asRTF.Visible Then asRTF.ControlActivated()

    End Sub

    Private Sub FrmNoteText_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The saved size is reloaded in the Shown handler.
        Opt.SaveFormSize(Me, False, True)
    End Sub

    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview lets the form see F1 before the focused control; help is offered only in RTF
        ' mode.
        If e.KeyCode = Keys.F1 And _RTFModeOn Then
            ShowHelp("240", HelpNavigator.Topic, True)
        End If
    End Sub

    Private Sub asRTF_Load(sender As Object, e As EventArgs) Handles asRTF.Load

    End Sub

    ''' <summary>
    ''' Resize the controls and scale fonts accordingly
    ''' </summary>
    Private Sub ResizeControls()

        ' Width leaves room for a vertical scrollbar; height stops 10 pixels above OK, e.g. OK at
        ' top 192 gives 182.
        asRTF.Width = Me.Width - SystemInformation.VerticalScrollBarWidth
        asRTF.Height = CmdOK.Top - 10

    End Sub

    Private Sub FrmNoteText_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ResizeControls()
    End Sub

    Private Sub lnkDebugMessage_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkDebugMessage.LinkClicked

        Dim Message As String
        Message = "**Debug - Note Viewer** " & vbNewLine

        Message &= "*RTFText at Load*: " & _OriginalRTFText & vbNewLine
        Message &= "==============================================" & vbNewLine
        Message &= "*FH Out after Load*: " & _OriginalFHText & vbNewLine
        Message &= "==============================================" & vbNewLine
        Message &= "*RTFText Current*: " & asRTF.TextRTF & vbNewLine
        Message &= "==============================================" & vbNewLine
        Message &= "*FH Out Current*: " & asRTF.TextPlain & vbNewLine
        Message &= "==============================================" & vbNewLine

        ' Modal, so the viewer is closed only after the user dismisses it.
        frmErrorViewer.ShowDialog(Message, True)
        frmErrorViewer.Close()

    End Sub

    Private Sub FrmNoteText_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Get the form size
        Opt.LoadFormSize(Me, False)

        'Populate the form text
        If _SourceText Then
            ' The text we are passed (_textToDisplay contains the Source;
            If _RTFModeOn Then ' Should populate it from the FH version
                If ColourSchemeCurrent IsNot Nothing Then asRTF.rtfSource.BackColor = ColourSchemeCurrent.ColourRTFBackGround
                ' Set all visibility options again as they have probably been shar
                txtText.Visible = False

                ' The size option goes through CInt, so a non-numeric value throws and a value
                ' like "10.6" rounds to 11.
                Dim ThisFont As New Font(Opt.GetStringValue("RTFDefaultFont", "00"), CInt(Opt.GetStringValue("RTFDefaultFontSize", "00")), GraphicsUnit.Point)

                asRTF.FontRTF = ThisFont
                asRTF.Visible = True
                asRTF.TextPlain = _TextToDisplay
            Else
                asRTF.Visible = False
                txtText.Visible = True
                txtText.Text = _TextToDisplay
            End If
        Else
            ' The text we are passed (_textToDisplay contains the Note;
            ' only show these if we are dealing with RTF text
            If _RTFModeOn Then

                txtText.Visible = False

                Dim ThisFont As New Font(Opt.GetStringValue("RTFDefaultFont", "00"), CInt(Opt.GetStringValue("RTFDefaultFontSize", "00")), GraphicsUnit.Point)

                asRTF.FontRTF = ThisFont
                asRTF.Visible = True
                asRTF.TextPlain = _TextToDisplay
            Else
                asRTF.Visible = False
                txtText.Visible = True
                txtText.Text = _TextToDisplay

            End If
        End If

        MoveMouseOverDefaultButtonIfRequired(Me)

    End Sub

    ''' <summary>
    ''' Resize first, then restore the RTF saved before the DPI change; PrevSourceText starts empty.
    ''' </summary>
    Private Sub CmdOK_DpiChangedAfterParent(sender As Object, e As EventArgs)
        ResizeControls()
        ' When we change monitors, the control contents reset. Reset the original text
        asRTF.TextRTF = PrevSourceText
    End Sub

    ''' <summary>
    ''' Runs before the After handler; the RTF kept here is what that handler writes back, so the
    ''' two must stay paired.
    ''' </summary>
    Private Sub CmdOK_DpiChangedBeforeParent(sender As Object, e As EventArgs)
        ' So that the display is not changed realtime, keep the original text in a variable
        PrevSourceText = asRTF.TextRTF
    End Sub
End Class
