''' <summary>
''' Wraps two captioned combo boxes, one per role; each can be hidden, relabelled and filled from a
''' named list through Opt.ASListAddToControl. Every setter that changes visibility or a caption
''' reruns the resize routine, which also runs on load, on font change and on resize, so the layout
''' follows each change. Any edit in either combo calls AutoUpdateAutoText and
''' UpdateSourceTitleDecision on frmMain. Focus entering either combo is reported to the owner as
''' one ControlGotFocus event carrying this control.
''' </summary>
Public Class ASComboDouble
    Public Event ControlGotFocus(ByVal sender As Object)
    Private _IndividualID As Long = -1

    Public Property Role1Visible As Boolean
        Get
            Return LabRole1Caption.Visible
        End Get
        Set(value As Boolean)
            LabRole1Caption.Visible = value
            cmbRole1.Visible = value
            ' The backing field keeps the requested state because the getter reads the label's
            ' Visible, which in WinForms is False while a parent is hidden; the resize routine
            ' reads this field instead.
            _Role1Visible = value
            ASComboDouble_Resize(Nothing, Nothing)
        End Set
    End Property
    Dim _Role1Visible As Boolean = True
    Public Property Role2Visible As Boolean
        Get
            Return LabRole2Caption.Visible
        End Get
        Set(value As Boolean)
            LabRole2Caption.Visible = value
            cmbRole2.Visible = value
            _Role2Visible = value
            ASComboDouble_Resize(Nothing, Nothing)
        End Set
    End Property
    Dim _Role2Visible As Boolean = True

    Public Property Role1Label As String
        Get
            Return LabRole1Caption.Text
        End Get
        Set(value As String)
            LabRole1Caption.Text = value
            ASComboDouble_Resize(Nothing, Nothing)
        End Set
    End Property

    Public Property Role2Label As String
        Get
            Return LabRole2Caption.Text
        End Get
        Set(value As String)
            LabRole2Caption.Text = value
            ASComboDouble_Resize(Nothing, Nothing)
        End Set
    End Property
    Public ReadOnly Property HasBeenEdited As Boolean
        'this indicates whether the users has entered any data into the combo. It's not possible based on the item selected because there is no neutral element in ComboDoubles.
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property RoleSpecified As Boolean
        Get
            ' And binds tighter than Or, so this reads as (visible and non-empty) for either role;
            ' e.g. role 1 hidden with text "x" and role 2 visible but empty gives False.
            If Role1Visible And cmbRole1.Text <> "" Or Role2Visible And cmbRole2.Text <> "" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Sub Clear()
        cmbRole1.Text = ""
        cmbRole2.Text = ""
    End Sub

    Public Sub PopulateRole1List(ASListName As String)
        ' Items are cleared first, so repeated calls replace the list rather than append to it.
        cmbRole1.Items.Clear()
        Opt.ASListAddToControl(ASListName, cmbRole1, False)
    End Sub
    Public Sub PopulateRole2List(ASListName As String)
        cmbRole2.Items.Clear()
        Opt.ASListAddToControl(ASListName, cmbRole2, False)
    End Sub
    Private Sub ASComboDouble_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.DoubleBuffered = True
        ASComboDouble_Resize(Nothing, Nothing)
    End Sub

    Public Sub ASComboDouble_Resize(sender As Object, e As EventArgs) Handles Me.FontChanged, MyBase.Resize
        SetControlLocationToRightOfOtherControl(cmbRole1, LabRole1Caption, 3)
        SetControlLocationToRightOfOtherControl(cmbRole2, LabRole2Caption, 3)

        SetControlSizeToRight(cmbRole1, 5)
        SetControlSizeToRight(cmbRole2, 5)
        ' With role 1 shown, row 2 is placed by SetControlLocationBottomAligned against row 1's
        ' top; with role 1 hidden, row 2 simply takes row 1's top and occupies the same line.
        If _Role1Visible Then
            SetControlLocationBottomAligned(LabRole2Caption, LabRole1Caption.Top)
            SetControlLocationBottomAligned(cmbRole2, cmbRole1.Top)
        Else
            LabRole2Caption.Top = LabRole1Caption.Top
            cmbRole2.Top = cmbRole1.Top
        End If
    End Sub
    Private Sub cmbRole_TextChanged(sender As Object, e As EventArgs) Handles cmbRole1.TextChanged, cmbRole2.TextChanged
        frmMain.AutoUpdateAutoText()
        frmMain.UpdateSourceTitleDecision()
    End Sub
    Private Sub Control_GotFocus(sender As Object, e As EventArgs) Handles cmbRole1.GotFocus, cmbRole2.GotFocus
        RaiseEvent ControlGotFocus(Me)
    End Sub

End Class
