''' <summary>
''' Class to hold details to be retained between associated events
''' </summary>
Public Class clsRetentionSettings
    ''' <summary>
    ''' Indicator if the settings should be retained
    ''' </summary>
    Public RetainSettings As Boolean
    ''' <summary>
    ''' The ID of the repository
    ''' </summary>
    Public RepositoryID As Long
    ''' <summary>
    ''' The place value
    ''' </summary>
    Public Place As String
    ''' <summary>
    ''' The address value
    ''' </summary>
    Public Address As String
    ''' <summary>
    ''' The date value
    ''' </summary>
    Public DateVal As String
    ''' <summary>
    ''' The father ID value
    ''' </summary>
    Public FatherID As Long
    ''' <summary>
    ''' The mother ID value
    ''' </summary>
    Public MotherID As Long
    ''' <summary>
    ''' The ref ID value
    ''' </summary>
    Public RefID As String
    ''' <summary>
    ''' Other info associated
    ''' </summary>
    Public OtherInfo As String
    ''' <summary>
    ''' The name of the minister
    ''' </summary>
    Public Minister As String
    ''' <summary>
    ''' The type of marriage
    ''' </summary>
    Public MarriageType As String
    ''' <summary>
    ''' The individual's marital status details
    ''' </summary>
    Public IndividualMaritalStatus As String
    ''' <summary>
    ''' The Spouses marital status
    ''' </summary>
    Public SpouseMaritalStatus As String
    ''' <summary>
    ''' The individual's religion
    ''' </summary>
    Public IndividualReligion As String
    ''' <summary>
    ''' The spouse's religion
    ''' </summary>
    Public SpouseReligion As String
    ''' <summary>
    ''' Clear any settings
    ''' </summary>
    Public Sub Clear()
        ' Resets every field to its unset value, with RetainSettings off so nothing is carried
        ' forward until it is set again.
        RetainSettings = False
        ' IDs use -1, not 0, as their unset value, so checks for an unset repository, father or
        ' mother must compare with -1.
        RepositoryID = -1
        Place = ""
        Address = ""
        DateVal = ""
        FatherID = -1
        MotherID = -1
        RefID = ""
        OtherInfo = ""
        Minister = ""
        MarriageType = ""
        IndividualMaritalStatus = ""
        SpouseMaritalStatus = ""
        IndividualReligion = ""
        SpouseReligion = ""
    End Sub

    ''' <summary>
    ''' Class initialise routine
    ''' </summary>
    Public Sub New()
        ' Starting from Clear means a new instance matches a cleared one and no string field is
        ' Nothing.
        Clear()
    End Sub

End Class
