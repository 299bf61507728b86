' Holds the working state for one birth, baptism, marriage, death, burial or cremation entry and
' validates that entry against the GEDCOM tree held by GL, alongside a class for the entry's
' repository. ValidateEntry dispatches on a two-character entry type code to ValidateGeneric and
' then to a type-specific validate-and-add routine, resetting frmMain.Saving whenever it does not
' succeed. ReplaceExistingEntry deletes an individual's first matching fact so a new one can take
' its place. clsRepository holds either the ID of a repository already in the tree or typed-in
' details for a new one; SaveOrGetRepositoryID adds the node only for a named new repository, and
' GetAutoTextValue reads from memory or from the tree to match.
Option Explicit On

Imports System.IO

Partial Public Class clsBMD

    Private IndividualIDstr As String = ""
    Private FatherIDstr As String = ""
    Private MotherIDstr As String = ""
    Private FamilyIDStr As String = ""

    ''' <summary>
    ''' Each ID starts at -1 as its unset value.
    ''' </summary>
    Private IndividualID As Long = -1
    Private SpouseID As Long = -1
    Public FatherID As Long = -1
    Public MotherID As Long = -1
    Private SpouseFatherID As Long = -1
    Private SpouseMotherID As Long = -1
    Private FamilyID As Long = -1
    Private ReplaceEntry As Boolean = False

    ''' <summary>
    ''' One list per event kind, each item holding the details of a single event for the individual.
    ''' </summary>
    Public IndividualBirthList As New List(Of clsBirthDeathBurialDetails)
    Public IndividualDeathList As New List(Of clsBirthDeathBurialDetails)
    Public IndividualBurialList As New List(Of clsBirthDeathBurialDetails)

    Public MarriageRecord As Boolean = False
    Public MarriageNew As Boolean = False
    Public MarriagePlace As String = ""
    Public MarriageAddress As String = ""
    Public MarriageDate As String = ""
    Public MarriageCitation As Boolean = False

    ''' <summary>
    ''' Details of one birth, death or burial event; the Boolean flags are set per event, separately
    ''' from the date, place and address text.
    ''' </summary>
    Public Class clsBirthDeathBurialDetails
        Public EventPlace As String = ""
        Public EventAddress As String = ""
        Public EventDate As String = ""
        Public NewEventDateCreate As Boolean = False
        Public NewEventPlaceCreate As Boolean = False
        Public NewAdditionalEventCreate As Boolean = False
        Public NewCitationOnlyEventDefaultSet As Boolean = False
        Public NewCitationOnlyEvent As Boolean = False
        Public EventAge As String = ""
        Public EventCause As String = ""
    End Class

    ''' <summary>
    ''' Pairs a candidate family ID with a count of matches and the kind of match found.
    ''' </summary>
    Private Structure StrucPossibleFamily
        Public FamilyID As Long
        Public MatchCount As Integer
        Public MatchType As clsGEDCOMTree.enumFamilyIndividualType
    End Structure

    ''' <summary>
    ''' Runs ClearIndividualBirthDeathBurialDetails at construction, so a new instance starts in the
    ''' state that method sets.
    ''' </summary>
    Public Sub New()
        ClearIndividualBirthDeathBurialDetails()
    End Sub

    ''' <summary>
    ''' The IndividualID parameter shadows the field of the same name, so only the passed value is
    ''' used. Codes other than 02, 04, 05 and 06, such as marriage 03, leave the list empty and
    ''' return False without deleting anything.
    ''' </summary>
    Private Function ReplaceExistingEntry(ByVal CurrentEntryType As String, ByVal IndividualID As Long) As Boolean
        Dim FactNodeList As New List(Of clsGEDCOMTree.Factstruc)
        Dim ExistingEntryDeleted As Boolean = False

        ' Tags are tried in order until one gives facts: an individual with no CHR fact but a BAPM
        ' fact has the BAPM fact replaced, and CHRA is only consulted if both are absent.
        If CurrentEntryType = "02" Then 'baptism
            FactNodeList = GL.GetFactsForIndividual(IndividualID, "CHR")
            If FactNodeList.Count <= 0 Then
                FactNodeList = GL.GetFactsForIndividual(IndividualID, "BAPM")
                If FactNodeList.Count <= 0 Then
                    FactNodeList = GL.GetFactsForIndividual(IndividualID, "CHRA")
                End If
            End If
        ElseIf CurrentEntryType = "04" Then 'death
            FactNodeList = GL.GetFactsForIndividual(IndividualID, "DEAT")
        ElseIf CurrentEntryType = "06" Then 'birth
            FactNodeList = GL.GetFactsForIndividual(IndividualID, "BIRT")
        ElseIf CurrentEntryType = "05" Then 'burial
            FactNodeList = GL.GetFactsForIndividual(IndividualID, "BURI")
            If FactNodeList.Count <= 0 Then
                FactNodeList = GL.GetFactsForIndividual(IndividualID, "CREM")
            End If
        End If

        If FactNodeList.Count > 0 Then
            ' Only the first fact found is deleted; any further facts with the same tag stay in
            ' the tree.
            GL.DeleteNode(FactNodeList(0).FactNode, False)
            ReplaceExistingEntry = True
        Else
            ReplaceExistingEntry = False
        End If

    End Function

    ''' <summary>
    ''' A branch returns True only when both the generic check and the type-specific add succeed; an
    ''' unknown code falls through to the shared failure path.
    ''' </summary>
    Public Function ValidateEntry(ByVal CurrentEntryType As String) As Boolean
        If CurrentEntryType = "02" Then 'baptism
            If ValidateGeneric("baptism") Then
                If ValidateAndAddIndividualsBaptismBirthEntry("02") Then
                    Return True
                End If
            End If
        ElseIf CurrentEntryType = "06" Then 'birth
            If ValidateGeneric("birth") Then
                If ValidateAndAddIndividualsBaptismBirthEntry("06") Then
                    Return True
                End If
            End If
        ElseIf CurrentEntryType = "03" Then 'marriage
            If ValidateGeneric("marriage") Then
                If ValidateAndAddIndividualsMarriageEntry() Then
                    Return True
                End If
            End If
        ElseIf CurrentEntryType = "05" Then 'burial
            ' Empty date text passes; typed text that yields no GEDCOM date value fails, and focus
            ' moves to the date box on the main tab so it can be corrected.
            If Not frmMain.ConRegistrationOrDeathDate.DateText = "" And frmMain.ConRegistrationOrDeathDate.DateGedcomValue = "" Then
                ASMessageBox("You must enter a valid death date for this entry", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                frmMain.TabMainDetails.SelectedTab = frmMain.TabMainTab
                frmMain.ConRegistrationOrDeathDate.Focus()
                frmMain.Saving = False
                Return False
            End If
            ' The event word given to ValidateGeneric follows the burial/cremation option, so both
            ' share the same add routine.
            If ValidateGeneric(IIf(frmMain.ConBurialCremation.Option1Selected = True, "burial", "cremation")) Then
                If ValidateAndAddIndividualsBurialDeathEntry() Then
                    Return True
                End If
            End If
        ElseIf CurrentEntryType = "04" Then 'death
            If ValidateGeneric("death") Then
                If ValidateAndAddIndividualsBurialDeathEntry() Then
                    Return True
                End If
            End If
        End If
        ' Every failed validation reaches here, so Saving is cleared on every failure path except
        ' the burial date check, which clears it itself.
        frmMain.Saving = False
        Return False
    End Function

    ''' <summary>
    ''' Checks all six person controls separately, so an individual shown in more than one role has
    ''' the name refreshed in each, then refreshes the linked individuals' saved description and
    ''' note keywords.
    ''' </summary>
    Public Sub BMDIndividualChangeName(CurrentIndividualID As Long)
        If frmMain.ConIndividualNameID.IndividualID = CurrentIndividualID Then
            frmMain.ConIndividualNameID.TxtName.Text = GL.GetNameGedcomFormat(CurrentIndividualID)
        End If
        If frmMain.ConFatherNameID.IndividualID = CurrentIndividualID Then
            frmMain.ConFatherNameID.TxtName.Text = GL.GetNameGedcomFormat(CurrentIndividualID)
        End If
        If frmMain.ConMotherNameID.IndividualID = CurrentIndividualID Then
            frmMain.ConMotherNameID.TxtName.Text = GL.GetNameGedcomFormat(CurrentIndividualID)
        End If
        If frmMain.ConSpouseNameID.IndividualID = CurrentIndividualID Then
            frmMain.ConSpouseNameID.TxtName.Text = GL.GetNameGedcomFormat(CurrentIndividualID)
        End If
        If frmMain.ConSpouseFatherNameID.IndividualID = CurrentIndividualID Then
            frmMain.ConSpouseFatherNameID.TxtName.Text = GL.GetNameGedcomFormat(CurrentIndividualID)
        End If
        If frmMain.ConSpouseMotherNameID.IndividualID = CurrentIndividualID Then
            frmMain.ConSpouseMotherNameID.TxtName.Text = GL.GetNameGedcomFormat(CurrentIndividualID)
        End If

        frmMain.ConLinkedIndividuals.UpdateSavedDecriptionAndNoteKeywords()

    End Sub
End Class
''' <summary>
''' RepositoryID above -1 means a repository already in the tree; -1 with a non-blank Name means a
''' new one still to be added. SourceID starts at -2.
''' </summary>
Public Class clsRepository
    Public RepositoryID As Long = -1
    Public Name As String = ""
    Public CustomID As String = ""
    Public Address As String = ""
    Public Telephone As String = ""
    Public Email As String = ""
    Public Website As String = ""
    Public Note As String = ""
    Public SourceID As Long = -2

    Public HasExistingRepository As Boolean = False

    Public Sub Clear()
        RepositoryID = -1
        Name = ""
        CustomID = ""
        Address = ""
        Telephone = ""
        Email = ""
        Website = ""
        Note = ""
        SourceID = -2
        HasExistingRepository = False

    End Sub

    ''' <summary>
    ''' Copies every field to a new instance; all are value types or strings, so later changes to
    ''' either copy do not affect the other.
    ''' </summary>
    Public Function Clone() As clsRepository
        Dim NewRepository As New clsRepository

        NewRepository.RepositoryID = RepositoryID
        NewRepository.Name = Name
        NewRepository.CustomID = CustomID
        NewRepository.Address = Address
        NewRepository.Telephone = Telephone
        NewRepository.Email = Email
        NewRepository.Website = Website
        NewRepository.Note = Note
        NewRepository.SourceID = SourceID
        NewRepository.HasExistingRepository = HasExistingRepository

        Clone = NewRepository

    End Function

    ''' <summary>
    ''' An existing ID takes the name from the tree; otherwise the trimmed typed name is used, and a
    ''' blank name gives an empty string.
    ''' </summary>
    Public Function DisplayRepositoryName() As String

        If RepositoryID > -1 Then
            Return GL.GetRepositoryName(RepositoryID)
        ElseIf Name.Trim.Length > 0 Then
            Return Name.Trim
        End If
        Return ""

    End Function

    ''' <summary>
    ''' Returns an empty string when no repository is chosen. For a new repository an empty keyword
    ''' is read as NAME and ID gives "-1"; for an existing one ID is answered locally and any other
    ''' keyword is looked up in the tree.
    ''' </summary>
    Public Function GetAutoTextValue(Keyword2Value As String) As String

        If SelectedRepository() = False Then
            Return ""
        End If

        If RepositoryID = -1 Then '- its a new repository
            Select Case Keyword2Value
                Case "NAME", ""
                    Return Name
                Case "ADDRESS"
                    Return Address
                Case "TELEPHONE"
                    Return Telephone
                Case "EMAIL"
                    Return Email
                Case "WEBSITE"
                    Return Website
                Case "ID"
                    Return RepositoryID.ToString.Trim
                Case "CUSTOMID"
                    Return CustomID
                Case Else
                    Return ""

            End Select
        Else
            If Keyword2Value = "ID" Then
                Return RepositoryID.ToString.Trim
            Else
                Return GL.GetRepositoryAutoTextValue(RepositoryID, Keyword2Value)
            End If
        End If

    End Function

    Public Sub LoadRepositoryDetails(RepositoryID As Long)

    End Sub

    Public Sub New()
        Clear()

    End Sub

    ''' <summary>
    ''' An existing ID is returned unchanged and an unnamed new repository gives -1 without adding
    ''' anything. Otherwise the node is added and logged, and the result is whatever RepositoryID
    ''' holds after AddRepositoryNode, which receives it as its last argument.
    ''' </summary>
    Public Function SaveOrGetRepositoryID() As Long

        If RepositoryID > -1 Then

            Return RepositoryID

        ElseIf Name.Trim.Length = 0 Then
            Return -1
        End If


        GL.AddRepositoryNode(Name, Address, Telephone, Email, Website, Note, CustomID, RepositoryID)

        'Added into the repository tree so log it
        ASLog.AddAmendTopLevelEntry(clsLog.EntryTypesEnum.asRepository, RepositoryID.ToString.Trim, "", True)

        Return RepositoryID

    End Function

    ''' <summary>
    ''' For example RepositoryID -1 with Name "  " gives False, because the trimmed name is empty;
    ''' an ID below -1 also gives False.
    ''' </summary>
    Public Function SelectedRepository() As Boolean

        If RepositoryID > -1 Or (RepositoryID = -1 And Name.Trim.Length > 0) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Asks only when the WarnIfNoRepository option is on for this entry type, no repository is
    ''' chosen and HasExistingRepository is False. Cancel is the default button and makes this
    ''' return False; OK or no prompt returns True.
    ''' </summary>
    Public Function CheckRepositoryEntered(ByVal CurrentEntryType As String) As Boolean

        'checks if the user has not selected a repository - if option set in preferences WarnIfNoRepository

        If Opt.GetBooleanValue("WarnIfNoRepository", CurrentEntryType) = True And SelectedRepository() = False And HasExistingRepository = False Then
            If ASMessageBox("Are you sure you want to save without choosing a repository?", "Ancestral Sources", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing) = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
        End If

        Return True

    End Function

End Class
