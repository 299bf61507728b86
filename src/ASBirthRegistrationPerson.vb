' Presents four radio buttons as a single choice of who registered a birth, read and written
' through Value as a RegistrationPersonEnum. Any change of checked button raises ValueChanged.
' UpdateDisplay should be called when the main form's father and mother name options change: it
' disables the matching buttons and moves a selection on a disabled button to None. Loading calls
' the Resize handler, which does no layout.
Partial Public Class ASBirthRegistrationPerson

    Public Event ValueChanged()

    Public Enum RegistrationPersonEnum
        None = 0
        Father = 1
        Mother = 2
        Other = 3
    End Enum

    Property Value() As RegistrationPersonEnum
        Get
            ' The getter falls through to Other whenever None, Father and Mother are all
            ' unchecked, so a group with nothing checked reads as Other.
            If radNone.Checked Then
                Return RegistrationPersonEnum.None
            ElseIf radFather.Checked Then
                Return RegistrationPersonEnum.Father
            ElseIf radMother.Checked Then
                Return RegistrationPersonEnum.Mother
            Else
                Return RegistrationPersonEnum.Other
            End If
        End Get
        Set(newValue As RegistrationPersonEnum)
            ' A value outside the four members matches no case and leaves the buttons unchanged.
            Select Case newValue
                Case RegistrationPersonEnum.None
                    radNone.Checked = True
                Case RegistrationPersonEnum.Father
                    radFather.Checked = True
                Case RegistrationPersonEnum.Mother
                    radMother.Checked = True
                Case RegistrationPersonEnum.Other
                    radOther.Checked = True
            End Select
        End Set
    End Property

    Private Sub ASBirthRegistrationPerson_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ASBirthRegistrationPerson_Resize(Nothing, Nothing)
    End Sub

    Public Sub clear()
        radNone.Checked = True
    End Sub

    Public Sub UpdateDisplay()
        'Change the radio buttons depending on whether the father's and mother's names are shown
        If frmMain.ConFatherNameID.Checked Then
            radFather.Enabled = True
        Else
            ' The selection moves to None before the button is disabled, so Value stops returning
            ' Father once the father's name is hidden.
            If radFather.Checked Then radNone.Checked = True
            radFather.Enabled = False
        End If

        If frmMain.ConMotherNameID.Checked Then
            radMother.Enabled = True
        Else
            If radMother.Checked Then radNone.Checked = True
            radMother.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Switching from one button to another fires CheckedChanged on both buttons, so one user
    ''' change can raise ValueChanged twice.
    ''' </summary>
    Private Sub rad_CheckedChanged(sender As Object, e As EventArgs) Handles radNone.CheckedChanged, radFather.CheckedChanged, radMother.CheckedChanged, radOther.CheckedChanged
        RaiseEvent ValueChanged()
    End Sub

    Sub ASBirthRegistrationPerson_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub
End Class
