''' <summary>
''' Two exclusive options, such as burial or cremation. Updated is raised whenever the choice
''' changes.
''' </summary>
Public Class ASMainDoubleOption
    Public Event Updated()

    Public Property Option1Caption() As String
        Get
            Return RadOption1.Text
        End Get
        Set(ByVal value As String)
            RadOption1.Text = value
        End Set
    End Property

    Public Property Option2Caption() As String
        Get
            Return RadOption2.Text
        End Get
        Set(ByVal value As String)
            RadOption2.Text = value
        End Set
    End Property

    ''' <summary>
    ''' False selects the second option.
    ''' </summary>
    Public Property Option1Selected() As Boolean
        Get
            Return RadOption1.Checked
        End Get
        Set(ByVal value As Boolean)
            If value Then
                RadOption1.Checked = True
            Else
                RadOption2.Checked = True
            End If
        End Set
    End Property

    Private Sub RadOption1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadOption1.CheckedChanged
        ' Both buttons share this control, so every switch toggles RadOption1 and raises one event.
        RaiseEvent Updated()
    End Sub
End Class
