' Presents a pair of radio buttons as one Boolean. TrueOption names which button, 1 or 2, means
' True, and Value reads and sets the checked button through that mapping. Focus on either button
' is reported as ControlGotFocus, and changes to RadOption1 are reported as ValueChanged.
Imports System.Windows.Forms

Public Class ASTrueFalseOptionsControl

  Private FirstAdded As Boolean = False
  ''' <summary>
  ''' Only 1 and 2 map to a button; with 3, the getter returns False for either button.
  ''' </summary>
  Private TruePos As Integer = 1

  Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
  Public Event ControlGotFocus(ByVal sender As Object)

  Public Property Option1() As String
    Get
      Return RadOption1.Text
    End Get
    Set(ByVal value As String)
      RadOption1.Text = value
    End Set
  End Property

  Public Property Option2() As String
    Get
      Return RadOption2.Text
    End Get
    Set(ByVal value As String)
      RadOption2.Text = value
    End Set
  End Property

  Public Property TrueOption() As Integer
    Get
      Return TruePos
    End Get
    Set(ByVal value As Integer)
      TruePos = value
    End Set
  End Property

  Public Property Value() As Boolean
    Get
      ' When neither button is checked, the Else branch treats the pair as if option 2 were
      ' checked.
      If RadOption1.Checked Then
        If TruePos = 1 Then Return True
        Return False
      Else
        If TruePos = 2 Then Return True
        Return False
      End If
    End Get
    Set(ByVal value As Boolean)
      ' With TruePos 2, setting True checks RadOption2 and setting False checks RadOption1.
      If value Then
        If TruePos = 1 Then
          RadOption1.Checked = True
        Else
          RadOption2.Checked = True
        End If
      Else
        If TruePos = 2 Then
          RadOption1.Checked = True
        Else
          RadOption2.Checked = True
        End If
      End If
    End Set
  End Property

  Private Sub RadOption1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
                Handles RadOption1.CheckedChanged
    ' Only RadOption1 raises this event, and it passes on that button's sender and arguments.
    RaiseEvent ValueChanged(sender, e)
  End Sub

  Private Sub RadOption_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
              Handles RadOption1.GotFocus, RadOption2.GotFocus
    ' The sender is this control, not the radio button that received focus.
    RaiseEvent ControlGotFocus(Me)
  End Sub

  Public Sub New()
    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

End Class
