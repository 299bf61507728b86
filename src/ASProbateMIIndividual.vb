''' <summary>
''' One person of a will/probate ("07") or monumental inscription ("08") entry, shown as a row in
''' ASProbateMI.FlwMain. It is the direct parent of conIndividual, whose auto text reaches the other
''' fields of the row through Me.Parent. Which fields show depends on the entry type, on whether
''' this row is the key person and, for "07", on the will/probate mode of the entry.
''' </summary>
Public Class ASProbateMIIndividual

    ''' <summary>
    ''' Raised when the user ticks the key person box of a row that is not yet the key person. The
    ''' owning ASProbateMI moves the key person to this row.
    ''' </summary>
    Friend Event KeyPersonClicked(sender As ASProbateMIIndividual)
    Friend Event RemoveClicked(sender As ASProbateMIIndividual)

    Private _KeyPerson As Boolean = False
    Private _WillProbateMode As EnumWillProbate = EnumWillProbate.WillOnly

    ''' <summary>
    ''' The fields in the order they are laid out, two to a line. Only the fields chosen by
    ''' DisplayFields are listed, because Visible reads False while the row itself is not shown.
    ''' </summary>
    Private ShownFields As New List(Of Control)
    Private Arranging As Boolean = False

    Public Property KeyPerson As Boolean
        Get
            Return _KeyPerson
        End Get
        Set(value As Boolean)
            _KeyPerson = value
            chkKeyPerson.Checked = value
            DisplayFields(_WillProbateMode)
        End Set
    End Property

    ''' <summary>
    ''' Only "burial" or "cremation", in lower case, as callers use it inside sentences and
    ''' frmBMDBirths compares it with "burial".
    ''' </summary>
    Public ReadOnly Property BurialCremationType As String
        Get
            If radCremation.Checked Then
                Return "cremation"
            Else
                Return "burial"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shows the fields that apply to this row and lays them out again. "08" rows show the life
    ''' details and the burial or cremation. "07" key persons (testators) show their life details,
    ''' the will and probate or admon dates, places and notes; the other "07" rows show their will
    ''' and probate or admon roles and notes. The mode decides which of will and probate/admon apply.
    ''' </summary>
    Friend Sub DisplayFields(Mode As EnumWillProbate)
        _WillProbateMode = Mode
        Dim HasWill As Boolean = (Mode = EnumWillProbate.WillOnly Or Mode = EnumWillProbate.WillAndProbate Or Mode = EnumWillProbate.WillAndAdmon)
        Dim HasProbate As Boolean = (Mode <> EnumWillProbate.WillOnly)
        Dim IsAdmon As Boolean = (Mode = EnumWillProbate.AdmonOnly Or Mode = EnumWillProbate.WillAndAdmon)
        Dim Probate As Boolean = (CurrentEntryType = "07")
        Dim Testator As Boolean = Probate And _KeyPerson

        ShownFields.Clear()
        If Not Probate Or Testator Then
            ShownFields.Add(conAgeBirthDay)
            ShownFields.Add(conOccupation)
            ShownFields.Add(conBirthPlace)
            ShownFields.Add(conResidence)
            ShownFields.Add(conDeathDateCause)
            ShownFields.Add(conDeathPlace)
        Else
            ShownFields.Add(conOccupation)
            ShownFields.Add(conResidence)
        End If
        If Not Probate Then
            ShownFields.Add(PanBurialCremation)
            ShownFields.Add(conBurialDate)
            ShownFields.Add(conBurialPlace)
        ElseIf Testator Then
            ShownFields.Add(conWillProbateDate)
            If HasWill Then ShownFields.Add(conWillPlace)
            If HasProbate Then ShownFields.Add(conProbatePlace)
        Else
            ShownFields.Add(conWillProbateRole)
        End If
        If Probate Then
            If HasWill Then ShownFields.Add(conWillNote)
            If HasProbate Then ShownFields.Add(conProbateNote)
            If (Testator AndAlso Opt.GetBooleanValue("UsePossessionKey", "07")) OrElse (Not Testator AndAlso Opt.GetBooleanValue("UsePossessionAssociated", "07")) Then
                ShownFields.Add(conPossessionNote)
            End If
            If Testator AndAlso HasProbate AndAlso Opt.GetBooleanValue("UseEstateValue", "07") Then ShownFields.Add(conValueNote)
        End If

        For Each c As Control In New Control() {conAgeBirthDay, conOccupation, conBirthPlace, conResidence, conDeathDateCause, conDeathPlace,
                                                PanBurialCremation, conBurialDate, conBurialPlace, conWillProbateDate, conWillPlace, conProbatePlace,
                                                conWillProbateRole, conWillNote, conProbateNote, conPossessionNote, conValueNote}
            c.Visible = ShownFields.Contains(c)
        Next

        ' The second date, place, role and note serve the probate, or the administration (admon)
        ' when there was no probate.
        Dim ProbateWord As String = If(IsAdmon, "Admon", "Probate")
        conWillProbateDate.Date1Visible = HasWill
        conWillProbateDate.Date2Visible = HasProbate
        conWillProbateDate.Date2Label = ProbateWord & " Date:"
        conProbatePlace.Caption = ProbateWord & " Place:"
        conWillProbateRole.Role1Visible = HasWill
        conWillProbateRole.Role2Visible = HasProbate
        conWillProbateRole.Role2Label = ProbateWord & " Role:"
        If Not conProbateNote.HasBeenEdited Then conProbateNote.Label = ProbateWord & " note"
        ' The key person holds the possessions or inventory of the estate, the others what they
        ' inherit.
        If Not conPossessionNote.HasBeenEdited Then conPossessionNote.Label = If(Testator, "Possessions/inventory", "Inheritance")

        ArrangeFields()
    End Sub

    ''' <summary>
    ''' Places the key person box and remove link on the top line, the name below them at full
    ''' width, then the shown fields two to a line, each line as high as its taller field. The row
    ''' then takes the height of what it holds, so FlwMain can stack the rows.
    ''' </summary>
    Private Sub ArrangeFields()
        If Arranging Then Exit Sub
        Arranging = True
        chkKeyPerson.Location = New Point(6, 3)
        SetControlLocationRightAligned(lnkRemove, 6)
        conIndividual.SetBounds(3, chkKeyPerson.Top + chkKeyPerson.Height + 2, Me.Width - 6, conIndividual.Height)

        ' For a row 600 wide each column is (600 - 9) / 2 = 295 (rounded to even) wide.
        Dim ColumnWidth As Integer = CInt((Me.Width - 9) / 2)
        Dim NextTop As Integer = conIndividual.Top + conIndividual.Height + 3
        For i As Integer = 0 To ShownFields.Count - 1 Step 2
            Dim LineHeight As Integer
            ShownFields(i).SetBounds(3, NextTop, ColumnWidth, ShownFields(i).Height)
            LineHeight = ShownFields(i).Height
            If i + 1 < ShownFields.Count Then
                ShownFields(i + 1).SetBounds(6 + ColumnWidth, NextTop, ColumnWidth, ShownFields(i + 1).Height)
                LineHeight = Math.Max(LineHeight, ShownFields(i + 1).Height)
            End If
            NextTop += LineHeight + 3
        Next
        Me.Height = NextTop
        Arranging = False
    End Sub

    Friend Sub LoadColours()
        If ColourSchemeCurrent Is Nothing Then Exit Sub
        Me.BackColor = ColourSchemeCurrent.ColourSubPanel
        Me.ForeColor = ColourSchemeCurrent.ColourText
        conIndividual.SetColours()
        conOccupation.SetColours()
        For Each c As Control In New Control() {conAgeBirthDay, conBirthPlace, conResidence, conDeathDateCause, conDeathPlace, PanBurialCremation,
                                                conBurialDate, conBurialPlace, conWillProbateDate, conWillPlace, conProbatePlace, conWillProbateRole,
                                                conWillNote, conProbateNote, conPossessionNote, conValueNote}
            c.BackColor = ColourSchemeCurrent.ColourPanel
        Next
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim Params As CreateParams = MyBase.CreateParams
            ' &H2000000 is WS_EX_COMPOSITED, which double-buffers the many child controls while
            ' rows are added and laid out.
            Params.ExStyle = Params.ExStyle Or &H2000000
            Return Params
        End Get
    End Property

    Private Sub ASProbateMIIndividual_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        conWillProbateRole.PopulateRole1List("Will Role")
        conWillProbateRole.PopulateRole2List("Probate Role")
        ArrangeFields()
    End Sub

    Private Sub ASProbateMIIndividual_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize, MyBase.FontChanged
        ArrangeFields()
    End Sub

    ''' <summary>
    ''' AutoCheck is off, so the box only changes through KeyPerson. Ticking another row makes it
    ''' the key person; the key person itself cannot be unticked, as an entry always has one.
    ''' </summary>
    Private Sub chkKeyPerson_Click(sender As Object, e As EventArgs) Handles chkKeyPerson.Click
        If Not _KeyPerson Then RaiseEvent KeyPersonClicked(Me)
    End Sub

    Private Sub lnkRemove_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkRemove.LinkClicked
        RaiseEvent RemoveClicked(Me)
    End Sub

    Private Sub radBurialCremation_CheckedChanged(sender As Object, e As EventArgs) Handles radBurial.CheckedChanged, radCremation.CheckedChanged
        ' Both buttons raise this when the choice moves, so only the newly ticked one acts.
        If Not CType(sender, RadioButton).Checked Then Exit Sub
        Dim BurialCremationCap As String = Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(BurialCremationType)
        conBurialDate.Caption = BurialCremationCap & " Date:"
        conBurialPlace.Caption = BurialCremationCap & " Place:"
        frmMain.UpdateSourceTitleDecision()
        frmMain.AutoUpdateAutoText()
    End Sub

End Class
