Option Strict Off
Option Explicit On
Public Class frmNewIndividualGender
	Inherits System.Windows.Forms.Form

	Private Sub frmNewIndividualGender_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)

        Call SetColours()

        SetFormFont(Me, ASFont, False)

        SetIcon(Me)

		' Insert the name
		LabTopLabel.Text = "Please select the gender of " & GL.NameForenamesSurnameID(NewIndividual.connectedIndividualID, Opt.GetBooleanValue("Custom ID", "00"), "")

	End Sub

	Private Sub SetColours()
		' Change the colour scheme of this form to that currently set

		Me.BackColor = ColourSchemeCurrent.ColourForm

	End Sub


	''' <summary>
	''' Shared by both gender buttons; any sender other than cmdMale is recorded as "F", so a new
	''' button wired to this handler would count as female.
	''' </summary>
	Private Sub cmdGender_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMale.Click, cmdFemale.Click
		Dim GenderChosen As String

		' Male or female which one
		If eventSender Is cmdMale Then
			GenderChosen = "M"
		Else
			GenderChosen = "F"
		End If

		' Set the gender
		CreateNewIndividualGender(GenderChosen, NewIndividual.connectedIndividualID)

		' close down
		Me.Close()
	End Sub


	''' <summary>
	''' Also reached by Escape, since this button is the form's CancelButton; no gender is recorded.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

		' Close this form without doing anything
		Me.Close()
	End Sub

    Private Sub frmNewIndividualGender_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Move the location
        MoveFormToCentre(Me, frmMain)

    End Sub
End Class
