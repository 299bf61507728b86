''' <summary>
''' A dialog for renaming one individual, opened through the ShowDialog overload so that CurrentInd
''' is set before Load runs. Load shows the individual's current name in the textbox, and the text
''' is reformatted each time the box loses focus. On OK, a non-blank name either amends a pending
''' name-change record in NewRecordsToAdd or creates a new one.
''' </summary>
Public Class frmNameChange
	''' <summary>
	''' Stays -1 unless the ShowDialog overload sets it, and Load reads it to fill the title and
	''' textbox.
	''' </summary>
	Private CurrentInd As Long = -1
	Private OptCustomID As Boolean = Opt.GetBooleanValue("Custom ID", "00")

	Public Overloads Function ShowDialog(ThisIndividualId As Long) As DialogResult
        CurrentInd = ThisIndividualId
        Return MyBase.ShowDialog
	End Function

	Private Sub frmNameChange_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
		SetColours()
		SetFormFont(Me, ASFont, False)
		SetIcon(Me)
        LabTitle.Text &= GL.NameForenamesSurnameID(CurrentInd, OptCustomID, "")

        txtname.Text = GL.GetNameGedcomFormat(CurrentInd)
		txtname.SelectAll()
	End Sub

	Private Sub SetColours()
		Me.BackColor = ColourSchemeCurrent.ColourForm
		PanMain.BackColor = ColourSchemeCurrent.ColourPanel
	End Sub

	Private Sub txtname_LostFocus(sender As Object, e As EventArgs) Handles txtname.LostFocus
		' The name is normalised here, so OK normally receives already formatted text.
		txtname.Text = FormatAsGedcomName(txtname.Text)
	End Sub

	Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If txtname.Text.Trim.Length = 0 Then
            ASMessageBox("The new name for this individual must have at least one letter in it", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
		End If
		' A second rename of the same individual overwrites its pending record instead of adding
		' another.
		If NameChangedAlready() = False Then
			CreateNewIndividualNameChange(txtname.Text.Trim, CStr(CurrentInd))
		End If
		DialogResult = DialogResult.OK
		Close()
	End Sub

	Private Function NameChangedAlready() As Boolean
		Dim PosInNewRecordsToAdd As Integer = -1

		For cnt As Integer = 0 To NewRecordsToAdd.Count - 1
			' A record matches when its OriginalValue equals the individual's original value from
			' GetOriginalValue.
			If NewRecordsToAdd(cnt).RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange And _
			  NewRecordsToAdd(cnt).OriginalValue = GetOriginalValue(CStr(CurrentInd), strucNewRecordsToAdd.EnumRecordType.RecIndividual) Then
				PosInNewRecordsToAdd = cnt
				Exit For
			End If
		Next
		If PosInNewRecordsToAdd = -1 Then
			NameChangedAlready = False
			Exit Function
		End If

		Dim RecordToAmend As strucNewRecordsToAdd = NewRecordsToAdd(PosInNewRecordsToAdd)
		With RecordToAmend
			.KeyWord = txtname.Text.Trim
			NewRecordsToAdd(PosInNewRecordsToAdd) = RecordToAmend
			' The record's NewValue gives the individual whose NAME node is set to the new name.
			GL.AddorAmendNewNodeBelow(GL.FindNodeByID(.NewValue, clsGEDCOMNode.TopLevelNodeTypes.gcIndividual), "NAME", .KeyWord, True)
		End With

		NameChangedAlready = True
	End Function

	Private Sub cmdHelp_Click(sender As Object, e As EventArgs)

	End Sub

	Private Sub txtname_TextChanged(sender As Object, e As EventArgs) Handles txtname.TextChanged

	End Sub

	Private Sub frmNameChange_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
		MoveFormToCentre(Me, frmMain)
	End Sub
End Class
