Imports System.ComponentModel
Imports Microsoft.Win32

Public Class clsASPictureBox : Inherits PictureBox

    Public ExifRotated As Boolean = False
    Private Sub CorrectExifOrientation(ByVal image As Image)
        Dim image_orientation As Object
        Dim rotateflip_orientation As Object = RotateFlipType.RotateNoneFlipNone

        If image IsNot Nothing Then
            '8.0.2 moved testing and processing of orientation here, to overcome problem with reading
            'incorrectly on hosted threads.

            Dim orientationid_int As Integer = 274
            ' 274 is the EXIF Orientation tag. Only the first byte of its value is read. Values 1
            ' to 8 are mapped below, and anything else leaves the image unturned.
            If image.PropertyIdList.Contains(orientationid_int) Then ' reads "Orientation" exif flag
                image_orientation = CInt(image.GetPropertyItem(orientationid_int).Value(0))

                Select Case image_orientation
                    Case 1          ' Normal
                        rotateflip_orientation = RotateFlipType.RotateNoneFlipNone
                    Case 2          ' MirrorHorizontal
                        rotateflip_orientation = RotateFlipType.RotateNoneFlipX
                    Case 3          ' Rotate180
                        rotateflip_orientation = RotateFlipType.Rotate180FlipNone
                    Case 4          ' MirrorVertical
                        rotateflip_orientation = RotateFlipType.Rotate180FlipX
                    Case 5          ' MirrorHorizontalRotate270
                        rotateflip_orientation = RotateFlipType.Rotate90FlipX
                    Case 6          ' Rotate90
                        rotateflip_orientation = RotateFlipType.Rotate90FlipNone
                    Case 7          ' MirrorHorizontalRotate90
                        rotateflip_orientation = RotateFlipType.Rotate270FlipX
                    Case 8          ' Rotate270
                        rotateflip_orientation = RotateFlipType.Rotate270FlipNone
                    Case Else
                        rotateflip_orientation = RotateFlipType.RotateNoneFlipNone
                End Select

                ' ExifRotated changes only when the tag is present. With no image or no tag it
                ' keeps the value from the previous load.
                If rotateflip_orientation <> RotateFlipType.RotateNoneFlipNone Then
                    ExifRotated = True
                    image.RotateFlip(rotateflip_orientation)
                    ' Dropping the tag after turning the image means a second call on the same
                    ' image finds no tag, so the image is never turned twice.
                    image.RemovePropertyItem(orientationid_int)
                Else
                    ExifRotated = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Initializes a new instance of the System.Windows.Forms.PictureBox class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Mono starts an asynchronous load as soon as ImageLocation is set, which later replaces
        ' the image turned by LoadWithOrientationCheck: load at once instead.
        Me.WaitOnLoad = True
    End Sub


    ''' <summary>
    ''' Loads the entire image of the Image property synchronously.
    ''' </summary>
    <Localizable(True), Bindable(True)>
    Public Sub LoadWithOrientationCheck()
        ' Load replaces Image from the location, so the orientation check must come after it.
        Me.Load()
        CorrectExifOrientation(Me.Image)
    End Sub

End Class


Public Class clsCensus

    Public ID As Integer                              'ID of census in dbase

    Public RecordType As String                       'Type of census - census, marriage, etc

    Public Country As String                          'Name of country etc.

    Public Year As String                             'Year of census

    Public CensusDate As String                       'Date of the census

    Public Reference As String = ""                   '7.0.5 Reference for this census

    Public ColumnFrozen As Integer = -1               'Column frozen for this record

    Public Columns As New List(Of strucCensusColumns) 'List of columns

    Public Save As Boolean = False                    'Whether to save in CensusFormatsTemp

    Public Export As Boolean = True                   'Whether to export, 8.0.5

    Public Modified As Boolean = False                'Whether modified in the database

    Public ReadOnly Property IsActualYear As Boolean   'True if the actual census year (4 digits numeric), otherwise it is the reference
        Get
            ' For example, "1881" gives True, while "1881-1891" and "c1881" give False.
            Return Year.Length = 4 And IsNumeric(Year)
        End Get
    End Property

    Public Enum EnumCensusFactOption
        DefaultFact
        CensusFact
        ResidenceFact
        CustomEvent
    End Enum

    Public FactType As EnumCensusFactOption = EnumCensusFactOption.DefaultFact 'fact type from option

    Public CustomFact As String = "" 'text if fact type is custom, 7.0.8

    Const ASRegistryRoot As String = "HKEY_CURRENT_USER\Software\Ancestral Sources\Census Image Paths"

    Public Sub New(newCountry As String, newYear As String, Optional newdate As String = "",
                   Optional newref As String = "",
                   Optional newRecordType As String = "Census",
                   Optional newfacttype As Integer = 0,
                   Optional newcustomfact As String = "")
        RecordType = newRecordType
        Country = newCountry
        Year = newYear
        CensusDate = newdate
        Reference = newref
        ' Any integer converts without a check, and 0 gives DefaultFact.
        FactType = CType(newfacttype, EnumCensusFactOption)
        CustomFact = newcustomfact
    End Sub

    Public Function GetImagePath() As String

        If RecordType.ToLower = "census" Then
            ' For example, a census of England 1881 gives "England_1881", and a marriage record
            ' gives "Marriage_England_1881".
            Return Opt.GetCensusImagePathFromList(Country & "_" & Year.ToString.Trim)
        Else
            Return Opt.GetCensusImagePathFromList(RecordType & "_" & Country & "_" & Year)
        End If

    End Function

    Public Function GetCopyToImagePath() As String
        ' The CopyTo key always carries the record type, so a census gives
        ' "Census_England_1881_CopyTo".
        Return Opt.GetCensusImagePathFromList(RecordType & "_" & Country & "_" & Year & "_CopyTo")
    End Function

    Public Sub SetImagePath(ImageFolder As String)
        If RecordType.ToLower = "census" Then
            Opt.AddCensusImagePathToList(Country & "_" & Year, ImageFolder, False, False)
        Else
            Opt.AddCensusImagePathToList(RecordType & "_" & Country & "_" & Year, ImageFolder, False, False)
        End If
        ' In a project the folder is kept only in the options. Otherwise it is also stored per
        ' user under HKEY_CURRENT_USER, and SetValue creates the key if it is missing.
        If Not CurrentIsProject Then
            Dim countryyear As String = Country & "_" & Year
            If RecordType.ToLower <> "census" Then countryyear = RecordType & "_" & countryyear
            Registry.SetValue(ASRegistryRoot, countryyear, ImageFolder)
        End If
    End Sub

    Public Sub SetCopyToImagePath(ImageFolder As String)
        Opt.AddCensusImagePathToList(RecordType & "_" & Country & "_" & Year & "_CopyTo", ImageFolder, False, False)
        If Not CurrentIsProject Then
            Dim countryyear As String = Country & "_" & Year & "_CopyTo"
            countryyear = RecordType & "_" & countryyear
            Registry.SetValue(ASRegistryRoot, countryyear, ImageFolder)
        End If
    End Sub

    Public Overrides Function ToString() As String
        Return RecordType & ": " & Country & " " & Year
    End Function

    Public Sub ColumnsRemove(col As EnumCensusColumns)
        ' Removing from the list breaks the For Each enumerator, so the loop must exit right after
        ' the Remove. Only the first matching column is removed.
        For Each holdCol In Columns
            If holdCol.Column = col Then
                Columns.Remove(holdCol)
                Exit For
            End If
        Next
    End Sub

    Public Function ReturnCensusColumnDetails(colnumber As Integer) As strucCensusColumns
        ' An index outside 0 to Columns.Count - 1 throws.
        Return Columns(colnumber)
    End Function

    Public Function CensusColumnsContain(ByVal SearchCenscol As EnumCensusColumns) As Integer
        For Each holdColumn As strucCensusColumns In Columns
            If holdColumn.Column = SearchCenscol Then
                Return Columns.IndexOf(holdColumn)
            End If
        Next
        ' Returns -1 when no column of that type exists, otherwise the index of the first match.
        Return -1
    End Function

    Public Sub ReplaceMarriageConditionList(SMW As Boolean)
        'replace the marriage condition list depending on the SMW flag
        'called when a marriage is to be set to single and a census is
        'to change to single, married widowed, or vice versa.
        For Each col In Columns
            ' Every marriage condition column is refilled, and its old items are lost.
            If col.Column = EnumCensusColumns.cMarriageCondition Then
                col.ItemList.Clear()
                ' True gives the short S/M/W codes and False gives Unm/Mar/Wid. The descriptions
                ' differ only for the first entry.
                If SMW Then
                    col.ItemList.Add(New strucCensusColumns.strucColumnItemList("S", "Single", ""))
                    col.ItemList.Add(New strucCensusColumns.strucColumnItemList("M", "Married", ""))
                    col.ItemList.Add(New strucCensusColumns.strucColumnItemList("W", "Wid.", ""))
                Else
                    col.ItemList.Add(New strucCensusColumns.strucColumnItemList("Unm", "Unmarried", ""))
                    col.ItemList.Add(New strucCensusColumns.strucColumnItemList("Mar", "Married", ""))
                    col.ItemList.Add(New strucCensusColumns.strucColumnItemList("Wid", "Wid.", ""))
                End If
            End If
        Next
    End Sub

End Class
