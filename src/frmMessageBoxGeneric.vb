Public Class frmMessageBoxGeneric
	'ButtonPressed, -1 is did not happen yet
	Public ReturnResult As strucMessageBoxGenericResult
	'CheckBox Ticked
	Public Structure strucMessageBoxGenericResult
		Dim ButtonPressed As Integer
		Dim CheckBoxTicked As Boolean
	End Structure
	'Passed as DefaultButton: OK_or_Cancel makes the first (OK) button the default one
	Public Enum EnumMessageBoxTypes
		OK_or_Cancel = 0
	End Enum
	'Compared with ReturnResult.ButtonPressed: 0 is the first button, 1 the second
	Public Enum EnumMessageBoxGenericResult
		OK = 0
		Cancel = 1
	End Enum

	''' <summary>
	''' Button2Text is shown only when Button1Text is non-empty. An empty CheckBoxCaption hides the
	''' tick box and ignores CheckBoxValue.
	''' </summary>
	Public Overloads Function ShowDialog(ByVal Caption As String, ByVal CheckBoxCaption As String, ByVal DefaultButton As Integer, ByVal Button0Text As String, Optional ByVal Button1Text As String = "", Optional ByVal Button2Text As String = "", Optional ByVal CheckBoxValue As Boolean = False) As System.Windows.Forms.DialogResult

		' Reset on every call, so closing without pressing a button leaves ButtonPressed at -1.
		ReturnResult.ButtonPressed = -1
		ReturnResult.CheckBoxTicked = False

		LabCaption.Text = Caption

		If CheckBoxCaption = "" Then
			ChkAgree.Visible = False
		Else
			ChkAgree.Text = CheckBoxCaption
			ChkAgree.Visible = True
			ChkAgree.Checked = CheckBoxValue
			ReturnResult.CheckBoxTicked = ChkAgree.Checked
		End If


		cmd0.Text = Button0Text

		' The default button is the one moved first in tab order. A value other than 0 to 2 keeps
		' the designer order.
		If DefaultButton = 0 Then
			cmd0.TabIndex = 0
		ElseIf DefaultButton = 1 Then
			cmd1.TabIndex = 0
		ElseIf DefaultButton = 2 Then
			cmd2.TabIndex = 0
		End If

		If Button1Text = "" Then
			cmd1.Visible = False
			cmd2.Visible = False
		Else
			cmd1.Text = Button1Text
			cmd1.Visible = True
			If Button2Text = "" Then
				cmd2.Visible = False
			Else
				cmd2.Text = Button2Text
				cmd2.Visible = True
			End If
		End If

		Return MyBase.ShowDialog()
	End Function

	Private Sub frmMessageBoxGeneric_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		SetAllControlsVisibleAndRecord(Me)
		SetAllControlsInvisibleAgain(Me)
		SetColours()
		SetFormFont(Me, ASFont, False)
		SetIcon(Me)
		' Mono sizes an AutoSize label to its text on one line and then cuts that to MaximumSize, so
		' text that Windows wraps within MaximumSize shows only its first line. The label is sized
		' here for its text wrapped at the maximum width instead.
		If RunningOnMono Then
			LabCaption.AutoSize = False
			LabCaption.Size = LabCaption.GetPreferredSize(New Size(LabCaption.MaximumSize.Width, 0))
		End If
	End Sub

	Private Sub SetColours()
		Me.BackColor = ColourSchemeCurrent.ColourForm
	End Sub

	Private Sub cmd0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd0.Click
		ReturnResult.ButtonPressed = 0
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub cmd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd1.Click
		ReturnResult.ButtonPressed = 1
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub cmd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd2.Click
		ReturnResult.ButtonPressed = 2
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub ChkAgree_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAgree.CheckedChanged
		' After ShowDialog sets it, CheckBoxTicked follows the box through this event, which fires only when Checked
		' actually changes.
		ReturnResult.CheckBoxTicked = ChkAgree.Checked
	End Sub

	Private Sub frmMessageBoxGeneric_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		MoveFormToCentre(Me, Me.Owner)
	End Sub
End Class
