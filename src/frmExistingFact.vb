''' <summary>
''' Asks the user whether an existing fact should be replaced by a new entry, and which of its
''' linked citations, images, notes and witnesses to keep. ShowDialog builds the message and buttons
''' from CurrentEntryType, has CopyCitations gather the records attached to the given fact node, and
''' sets each checkbox from the resulting counts before showing the form modally. The OK/Yes handler
''' writes the ticked choices into the Keep flags of the shared CopyCitations object, which is where
''' the caller finds them after the dialog closes.
''' </summary>
Public Class frmExistingFact

    Public Overloads Function ShowDialog(FactNode As clsGEDCOMNode, Optional FactDescription As String = "", Optional FactDetails As String = "") As DialogResult

        ' These two calls run before any Visible property is set below, so the per-entry-type
        ' visibility chosen afterwards is what stands.
        Lanlevo_Sources_Functions.SetAllControlsVisibleAndRecord(Me)
        Lanlevo_Sources_Functions.SetAllControlsInvisibleAgain(Me)

        SetColours()

        Lanlevo_Sources_Functions.SetFormFont(Me, ASFont, False)
        Lanlevo_Sources_Functions.SetIcon(Me)

        ' get the gap between the buttons (assumes there is a similar gap to the cancel button as the one the API set up.

        Dim ButtonGap As Integer = cmdNo.Left - cmdOK.Right

        ' Entry type "03" is the marriage case: only OK and Cancel are offered, so there is no
        ' option to add a second fact.
        If CurrentEntryType = "03" Then
            LabMessage.Text = "As there is already a marriage fact for this family then it will be replaced with the new marriage entry. "
            LabMessage.Text &= "Select cancel if you do not want this to happen. Note that Ancestral Sources doesn't support multiple marriage facts for a single family record."
            LabMessage.Text &= vbCrLf & vbCrLf & "Existing Marriage:"
            LabMessage.Text &= vbCrLf & vbCrLf & FactDetails
            cmdOK.Text = "&OK"
            cmdNo.Visible = False

            ' Centres two buttons using cmdNo's width for the second one. For example, a width of
            ' 400, buttons of 80 and a gap of 10 give (400 - 170) / 2 = 115.
            cmdOK.Left = (Me.Width - (cmdOK.Width + ButtonGap + cmdNo.Width)) / 2

            ' Cancel takes the place No would have had, keeping the same gap after OK.
            cmdCancel.Left = cmdOK.Right + ButtonGap

            cmdCancel.Visible = True

        Else

            ' The other entry types get Yes, No and Cancel, where No adds a further fact instead
            ' of replacing.
            LabMessage.Text = "This individual already has " & FactDescription & " recorded. Do you want to replace this?" & vbCrLf & vbCrLf & FactDetails & vbCrLf
            LabMessage.Text &= vbCrLf & "Choosing Yes will replace the existing fact with any citations, images or notes retained if ticked below."
            LabMessage.Text &= " Choosing No will result in the creation of an additional fact."
            cmdOK.Text = "&Yes"
            cmdNo.Visible = True
            cmdCancel.Visible = True

        End If

        ' This must run before the counts below are read, since it fills them from the fact node.
        CopyCitations.GetRecordsForFact(FactNode)
        ' initialise check boxes and labels

        If CopyCitations.CitationCount = 0 Then
            ' A zero count disables the box and greys its label. Every box starts unticked, so
            ' nothing is kept unless the user opts in.
            chkCitations.Enabled = False
            lblCitations.Text = "There are no existing source citations for this fact"
            lblCitations.ForeColor = ColourSchemeCurrent.ColourDisabled
            chkCitations.Checked = False
        Else
            chkCitations.Enabled = True
            ' The wording is singular for one item. A count of 3 reads "Retain existing 3 source
            ' citations linked to this fact?"
            lblCitations.Text = "Retain existing " & IIf(CopyCitations.CitationCount = 1, "source citation", CopyCitations.CitationCount.ToString & " source citations") & " linked to this fact?"
            chkCitations.Checked = False
        End If

        If CopyCitations.ImageCount = 0 Then
            chkImages.Enabled = False
            lblImages.Text = "There are no existing images linked to this fact"
            lblImages.ForeColor = ColourSchemeCurrent.ColourDisabled
            chkImages.Checked = False
        Else
            chkImages.Enabled = True
            lblImages.Text = "Retain existing " & IIf(CopyCitations.ImageCount = 1, "image", CopyCitations.ImageCount.ToString & " images") & " (or other media) linked directly to this fact?"
            chkImages.Checked = False
        End If

        If CopyCitations.NoteCount = 0 Then
            chkNotes.Enabled = False
            lblNotes.Text = "There are no existing notes for this fact"
            lblNotes.ForeColor = ColourSchemeCurrent.ColourDisabled
            chkNotes.Checked = False
        Else
            chkNotes.Enabled = True
            lblNotes.Text = "Retain existing " & IIf(CopyCitations.NoteCount = 1, "note", CopyCitations.NoteCount.ToString & " notes") & " linked to this fact?"
            chkNotes.Checked = False
        End If

        If CopyCitations.WitnessCount = 0 Then
            chkWitnesses.Enabled = False
            lblWitnesses.Text = "There are no existing witnesses for this fact"
            lblWitnesses.ForeColor = ColourSchemeCurrent.ColourDisabled
            chkWitnesses.Checked = False
        Else
            chkWitnesses.Enabled = True
            lblWitnesses.Text = "Retain existing " & IIf(CopyCitations.WitnessCount = 1, "witness", CopyCitations.WitnessCount.ToString & " witnesses") & " linked to this fact?"
            chkWitnesses.Checked = False
        End If

        ' This blocks until the form closes. The result is either OK from the handler below or the
        ' result set by the other buttons.
        Return MyBase.ShowDialog()

    End Function

    Private Sub SetColours()

        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Each flag is only ever set to True here. An unticked box leaves that flag at whatever
        ' value CopyCitations already held.
        If chkCitations.Checked And chkCitations.Enabled Then CopyCitations.KeepCitations = True
        If chkImages.Checked And chkImages.Enabled Then CopyCitations.KeepImages = True
        If chkNotes.Checked And chkNotes.Enabled Then CopyCitations.KeepNotes = True
        If chkWitnesses.Checked And chkWitnesses.Enabled Then CopyCitations.KeepWitnesses = True
        ' Setting DialogResult closes the modal form and returns OK from ShowDialog.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmExistingFact_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Centring is done on Shown, once the form has its final size, over the main form.
        MoveFormToCentre(Me, My.Forms.frmMain)
    End Sub

End Class
