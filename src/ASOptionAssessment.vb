''' <summary>
''' The citation assessment for one source type. The stored value is the GEDCOM QUAY number ("0"
''' unreliable to "3" primary evidence), or "" for none. GetAssessment reads "CertaintyAssessment"
''' and, from Family Historian 7 on, a non-empty "Assessment" in its place, so Save writes the
''' same value to both keys.
''' </summary>
Public Class ASOptionAssessment
    Private _sourceType As String = ""
    Private _optionClass As clsOptions = Nothing

    ''' <summary>
    ''' The item at index i (from 1) stands for QUAY i - 1; index 0 is no assessment. A stored
    ''' value that is none of these is added as an item of its own and written back unchanged.
    ''' </summary>
    Private Property Value As String
        Get
            Select Case ddlAssessment.SelectedIndex
                Case -1, 0
                    Return ""
                Case 1 To 4
                    Return CStr(ddlAssessment.SelectedIndex - 1)
                Case Else
                    Return ddlAssessment.SelectedItem.ToString
            End Select
        End Get
        Set
            ' Drops an unknown value added by an earlier Reset.
            While ddlAssessment.Items.Count > 5
                ddlAssessment.Items.RemoveAt(5)
            End While
            If Value = "" Then
                ddlAssessment.SelectedIndex = 0
            ElseIf Value = "0" Or Value = "1" Or Value = "2" Or Value = "3" Then
                ddlAssessment.SelectedIndex = CInt(Value) + 1
            Else
                ddlAssessment.SelectedIndex = ddlAssessment.Items.Add(Value)
            End If
        End Set
    End Property

    Public Sub Reset(ThisOptionClass As clsOptions, ThisSourceType As String)
        _optionClass = ThisOptionClass
        _sourceType = ThisSourceType
        If _sourceType <> "" And _optionClass IsNot Nothing Then
            ' The same choice as GetAssessment makes under Family Historian 7.
            Dim Assessment As String = _optionClass.GetStringValue("Assessment", _sourceType)
            If Assessment = "" Then Assessment = _optionClass.GetStringValue("CertaintyAssessment", _sourceType)
            Value = Assessment
        End If
    End Sub

    ''' <summary>
    ''' Reset must have supplied an options object first.
    ''' </summary>
    Public Sub Save()
        _optionClass.SetStringValue("CertaintyAssessment", Value, _sourceType, True, True)
        _optionClass.SetStringValue("Assessment", Value, _sourceType, True, True)
    End Sub

    Private Sub ASOptionAssessment_Load(sender As Object, e As EventArgs) Handles Me.Load
        AddDpiHandler(Me, "ASOptionAssessment_Resize", "DpiChangedAfterParent", Me)
        If ColourSchemeCurrent IsNot Nothing Then Me.BackColor = ColourSchemeCurrent.ColourSubPanel
        ASOptionAssessment_Resize(Nothing, Nothing)
    End Sub

    Private Sub ASOptionAssessment_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.FontChanged
        GrpAssessment.Left = 0
        GrpAssessment.Top = 0
        GrpAssessment.Width = Me.Width
        GrpAssessment.Height = Me.Height
        Lanlevo_Sources_Functions.SetControlSizeToRight(ddlAssessment, 5)
    End Sub
End Class
