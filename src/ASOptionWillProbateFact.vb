' Holds the options for people linked to a will, probate or administration record: a witness-role
' checkbox, a note checkbox, a fact-usage dropdown, and a fact type and fact name. Assigning Mode
' calls DisplayMode, which refills the usage dropdown and relabels the group box, checkboxes and
' tooltips for that record kind. The Value properties then read and write the controls directly,
' with no stored copy. Because DisplayMode clears the usage items, and so the selection,
' ValueFactUsage has to be set after Mode. The fact type and name inputs are enabled only while
' the usage index is above 0, both at Load and on each usage change.
Imports FHSupport

Partial Public Class ASOptionWillProbateFact
  Inherits UserControl

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

  End Sub

#Region " Enumerations "

  ''' <summary>
  ''' Picks which record kind the control labels itself for; the member names are used as they stand
  ''' elsewhere.
  ''' </summary>
  Public Enum WillProbateFactMode
    WillAssocatedRole
    ProbateAssociatedRole
    AdmonAssociatedRole
  End Enum

#End Region

#Region " Properties "

  ''' <summary>
  ''' The default is only stored here: DisplayMode runs only from the Mode setter, so the labels and
  ''' usage items are filled only once Mode is assigned.
  ''' </summary>
  Private _CurrentRole As WillProbateFactMode = WillProbateFactMode.WillAssocatedRole
  Public Property Mode() As WillProbateFactMode
    Get
      Return _CurrentRole
    End Get
    Set(ByVal value As WillProbateFactMode)
      _CurrentRole = value
      ' Runs on every assignment, even of the same value, so any usage selection made before this
      ' is lost.
      DisplayMode()
    End Set
  End Property

  Public Property ValueWitnessRole() As Boolean
    Get
      Return chkWitness.Checked
    End Get
    Set(ByVal value As Boolean)
      chkWitness.Checked = value
    End Set
  End Property

  Public Property ValueNote() As Boolean
    Get
      Return chkNote.Checked
    End Get
    Set(ByVal value As Boolean)
      chkNote.Checked = value
    End Set
  End Property

  ''' <summary>
  ''' The index follows the order DisplayMode adds the items: 0 do not create, 1 only when the
  ''' testator is just a name, 2 always. It is -1 when nothing is selected. Setting an index outside
  ''' -1 to Count-1 raises ArgumentOutOfRangeException from the ComboBox.
  ''' </summary>
  Public Property ValueFactUsage() As Integer
    Get
      Return ddlFactUsage.SelectedIndex
    End Get
    Set(ByVal value As Integer)
      ddlFactUsage.SelectedIndex = value
    End Set
  End Property

  ''' <summary>
  ''' Index 0 means attribute, so any other index, including -1 for no selection, reads as False.
  ''' The setter writes only 0 or 1, so the type dropdown needs at least two items.
  ''' </summary>
  Public Property ValueFactTypeIsAttribute() As Boolean
    Get
      Return (ddlFactType.SelectedIndex = 0)
    End Get
    Set(ByVal value As Boolean)
      If value Then
        ddlFactType.SelectedIndex = 0
      Else
        ddlFactType.SelectedIndex = 1
      End If
    End Set
  End Property

  Public Property ValueFactName() As String
    Get
      Return txtFactName.Text
    End Get
    Set(ByVal value As String)
      txtFactName.Text = value
    End Set
  End Property

#End Region

#Region " Properties - Overrides "

  Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
    Get
      Dim Params As CreateParams = MyBase.CreateParams
      ' Adds WS_EX_COMPOSITED so Windows paints the control and its children together with double
      ' buffering, which cuts flicker when the panel redraws.
      Params.ExStyle = Params.ExStyle Or &H2000000
      Return Params
    End Get
  End Property

#End Region

#Region " Event Handlers "

  Private Sub chkProGenWillWitnessRole_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWitness.CheckedChanged
  End Sub

  ''' <summary>
  ''' Applies the current colour scheme when one exists, then syncs the enabled state of the inputs
  ''' to the usage selection.
  ''' </summary>
  Private Sub ASOptionWillProbateFact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    'Apply colour scheme
    If AncestralSourcesGlobals.ColourSchemeCurrent IsNot Nothing Then
      BackColor = AncestralSourcesGlobals.ColourSchemeCurrent.ColourSubPanel
    End If

    ' This runs at Load, so attribute is chosen only when no fact type has been set yet.
    ' Both inputs follow the current usage selection.
    If ddlFactType.SelectedIndex < 0 Then ddlFactType.SelectedIndex = 0
    ddlFactType.Enabled = (ddlFactUsage.SelectedIndex > 0)
    txtFactName.Enabled = (ddlFactUsage.SelectedIndex > 0)

    ' Passes Nothing for both arguments, which the resize handler does not read.
    ASOptionWillProbateFact_Resize(Nothing, Nothing)
  End Sub

  Private Sub ASOptionWillProbateFact_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    'This is largely taken care of by the positions of the elements using a forms designer

  End Sub

#End Region

#Region " Display Mode "

  ''' <summary>
  ''' Chooses texts by _CurrentRole. A value outside the three cases leaves the usage dropdown
  ''' empty, because Clear has already run.
  ''' </summary>
  Private Sub DisplayMode()

    ' Clearing removes the previous mode's items and leaves no selection, so ValueFactUsage reads
    ' -1 until it is set again.
    ddlFactUsage.Items.Clear()

    Select Case _CurrentRole

      Case WillProbateFactMode.WillAssocatedRole
        grpWillProbateFact.Text = "Will Associated Individuals"
        chkWitness.Text = "Use witness role for Will fact"
        chkNote.Text = "Include Will Note"
        ' The order of these three items fixes the meaning of ValueFactUsage. For example, index 2
        ' is always create, and index 0 is the only one that keeps the fact type and name
        ' disabled.
        ddlFactUsage.Items.Add("Do not create Will assoc. fact (default)")
        ddlFactUsage.Items.Add("Use Will assoc. fact if testator is 'just a name'")
        ddlFactUsage.Items.Add("Always create Will association fact")

        ToolTip1.SetToolTip(chkWitness, "By default, if a Will fact has been created for the testator, all individuals" & vbCrLf & _
                "with a Will Role will be added to the Will fact as a witness" & vbCrLf & _
                "with the role as specifed. Note that this will not happen if the testator" & vbCrLf & _
                "is 'just a name' and not being added as an individual in your project.")
        ToolTip1.SetToolTip(chkNote, "If a witness role is created, or a fact is generated, then the" & vbCrLf & _
                "text recorded in the Will Note will be saved as a note in the" & vbCrLf & _
                "witness record or fact local note. This setting also" & vbCrLf & _
                "controls whether the Will fact created for the testator also includes" & vbCrLf & _
                "the Will Note recorded for them.")
        ToolTip1.SetToolTip(ddlFactUsage, "By default a beneficiary, executor, etc. are added via a witness role" & vbCrLf & _
                "to the Will fact created for the testator. However, that is not possible" & vbCrLf & _
                "if the testator is not added as an individual in your project. " & vbCrLf & _
                "This option allows you to specify that you want a custom fact to be created" & vbCrLf & _
                "in these circumstances or in all circumstances, instead of, or in addition" & vbCrLf & _
                "to, the witness role. ")

      ' Same three-item layout as the Will case, so each index means the same thing for Probate.
      Case WillProbateFactMode.ProbateAssociatedRole
        grpWillProbateFact.Text = "Probate Associated Individuals"
        chkWitness.Text = "Use witness role for Probate fact"
        chkNote.Text = "Include Probate Note"
        ddlFactUsage.Items.Add("Do not create Probate assoc. fact (default)")
        ddlFactUsage.Items.Add("Use Probate assoc. fact if testator is 'just a name'")
        ddlFactUsage.Items.Add("Always create Probate association fact")

        ToolTip1.SetToolTip(chkWitness, "By default, if a Probate fact has been created for the testator, all individuals" & vbCrLf & _
                "with a Probate Role will be added to the Probate fact as a witness" & vbCrLf & _
                "with the role as specifed. Note that this will not happen if the testator" & vbCrLf & _
                "is 'just a name' and not being added as an individual in your project.")
        ToolTip1.SetToolTip(chkNote, "If a witness role is created, or a fact is generated, then the" & vbCrLf & _
                "text recorded in the Probate Note will be saved as a note in the" & vbCrLf & _
                "witness record or fact local note. This setting also" & vbCrLf & _
                "controls whether the Probate fact created for the testator also includes" & vbCrLf & _
                "the Probate Note recorded for them.")
        ToolTip1.SetToolTip(ddlFactUsage, "By default a beneficiary, executor, etc. are added via a witness role" & vbCrLf & _
                "to the Probate fact created for the testator. However, that is not possible" & vbCrLf & _
                "if the testator is not added as an individual in your project. " & vbCrLf & _
                "This option allows you to specify that you want a custom fact to be created" & vbCrLf & _
                "in these circumstances or in all circumstances, instead of, or in addition" & vbCrLf & _
                "to, the witness role. ")

      ' The Admon witness checkbox uses a generic label, and its tooltip covers either a Probate
      ' or an Admon fact for the testator.
      Case WillProbateFactMode.AdmonAssociatedRole
        grpWillProbateFact.Text = "Admon Associated Individuals"
        chkWitness.Text = "Use witness role for fact"
        chkNote.Text = "Include Administration Note"
        ddlFactUsage.Items.Add("Do not create Admon assoc. fact (default)")
        ddlFactUsage.Items.Add("Use Admon assoc. fact if testator is 'just a name'")
        ddlFactUsage.Items.Add("Always create Admon association fact")

        ToolTip1.SetToolTip(chkWitness, "By default, if a Probate or Admon fact has been created for the testator, all individuals" & vbCrLf & _
                "with an Admon Role will be added to the fact as a witness" & vbCrLf & _
                "with the role as specifed. Note that this will not happen if the testator" & vbCrLf & _
                "is 'just a name' and not being added as an individual in your project.")
        ToolTip1.SetToolTip(chkNote, "If a witness role is created, or a fact is generated, then the" & vbCrLf & _
                "text recorded in the Administration Note will be saved as a note in the" & vbCrLf & _
                "witness record or fact local note. This setting also" & vbCrLf & _
                "controls whether the fact created for the testator also includes" & vbCrLf & _
                "the Administration Note recorded for them.")
        ToolTip1.SetToolTip(ddlFactUsage, "By default a beneficiary, executor, etc. are added via a witness role" & vbCrLf & _
                "to the fact created for the testator. However, that is not possible" & vbCrLf & _
                "if the testator is not added as an individual in your project. " & vbCrLf & _
                "This option allows you to specify that you want a custom fact to be created" & vbCrLf & _
                "in these circumstances or in all circumstances, instead of, or in addition" & vbCrLf & _
                "to, the witness role. ")

    End Select

  End Sub

#End Region

  ''' <summary>
  ''' Any index above 0 means a custom fact may be created, so its type and name become editable.
  ''' Index 0, and -1 for no selection, disable both inputs again.
  ''' </summary>
  Private Sub ddlFactUsage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlFactUsage.SelectedIndexChanged
    If ddlFactUsage.SelectedIndex > 0 Then
      ddlFactType.Enabled = True
      txtFactName.Enabled = True
    Else
      ddlFactType.Enabled = False
      txtFactName.Enabled = False
    End If

  End Sub

End Class
