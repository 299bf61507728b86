' Keeps the list of images attached to a source record, along with a cursor (CurrentImage) that
' every add, edit, remove and navigation call reads or moves, and builds one- or two-slot
' thumbnail views around that cursor. Images not yet written out are keyed by file path, and
' images that already exist are keyed by ObjectID; StoreNodePointer turns the first kind into the
' second. ImageDetails is a structure, so every change copies an entry out of the list, alters the
' copy and writes it back. clsGEDCOMNode holds one parsed line of the genealogy file and gets its
' top-level ID and record type from a level-0 "@X…@" keyword.
Option Explicit On

Imports System.IO
Public Class clsImages
    Private Images As New List(Of ImageDetails)
    ''' <summary>
    ''' Holds -1 while no image is selected; otherwise it should be a valid index into Images.
    ''' </summary>
    Private CurrentImage As Integer = -1 'Which is the current image

    Public Structure Thumbnailviewer
        ''' <summary>
        ''' Filled by GetThumbnailView, which shows at most two neighbouring thumbnails.
        ''' Selectedimage is 1 or 2 and says which slot holds the current image.
        ''' </summary>
        Dim imagecount As Integer 'no of images 0-2
        Dim Selectedimage As Integer
        Dim Image1, Image2 As Image
        Dim LeftBut, RightBut As Boolean 'show arrows?
        Dim Filepath As String
        Dim PastedImage As Image
    End Structure
    ''' <summary>
    ''' Always shows the first two images in the list, whatever the cursor points at.
    ''' </summary>
    Public Structure MainFormThumbNailViewer
        Dim TotalImages As Integer
        Dim Image1, Image2 As Image
    End Structure

    Public Structure ImageDetails
        Dim NewImage As Boolean 'True until Gedcom update for this image
        Dim Filepath As String
        Dim Keywords As String
        Dim TitleOpt As Integer 'Default; Filename / Object title etc by TitleValue
        Dim Title As String
        Dim ImageThumbnail As Image 'a 120 pixel version to save creating them when flipping between images
        ''' <summary>
        ''' New entries built by AddEditNewImage set this to -1, not 0.
        ''' </summary>
        Dim ObjectID As Long 'The ID of the image in the Gedcom file. 0=doesn't yet exist 
        Dim RenameImage As Boolean 'When checked in GEDCOM, a new imagename will be created and renamed and copied to the folder chosen by the user
        Dim CopyToFolder As String 'A new name is stored in the filepath.
        Dim ObjectPtr As clsGEDCOMNode 'Pointer to the Object level node
        Dim HasZoomPositionData As Boolean
        Dim ZoomLevel As Integer
        Dim HScrollPercent As Single
        Dim vScrollPercent As Single
        Dim ImageInfo As String
        Dim PastedImage As Image
        Dim PastedImageFileName As String
    End Structure

    Public Sub ClearImages()
        ' The cursor must be reset with the list, because any index kept from before would point
        ' past the end.
        Images.Clear()
        CurrentImage = -1
    End Sub

    Public ReadOnly Property ImageCount As Integer
        Get
            Return Images.Count
        End Get
    End Property

    Public Function GetConcatenatedKeyWordString() As String
        Dim CKWStr As String = ""
        For Each ImageData In Images
            ' Existing-image entries set Keywords to "", so they are skipped here. Only non-blank
            ' keyword strings are joined with ", ".
            If ImageData.Keywords.Trim.Length > 0 Then
                If CKWStr.Length > 0 Then CKWStr &= ", "
                CKWStr &= ImageData.Keywords
            End If
        Next
        Return CKWStr
    End Function

    Public Sub CheckImagesFollowingReload()
        'Check that the linked images still exist. The links with the Sources should still be present
        If Images.Count > 0 Then
            ' Q and LastImage are managed by hand so that a removal can happen while the loop is
            ' running.
            Dim Q As Integer = 0
            Dim LastImage As Integer = Images.Count - 1
            Do While Q <= LastImage
                'Check whether the linked image still is present in the file
                If Images(Q).NewImage = False Then
                    ' Only entries that already point at an object are checked. New images have no
                    ' ObjectID to look up yet.
                    If GL.FindNodeByID(Images(Q).ObjectID, clsGEDCOMNode.TopLevelNodeTypes.gcObject) Is Nothing Then
                        ASMessageBox("Following the reload the image with ID " & Trim(Str(Images(Q).ObjectID)) & " no longer exists in the file and therefore can not be linked.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                        Images.RemoveAt(Q)
                        ' Q is stepped back to cancel the Q += 1 below, so the item that moves
                        ' into slot Q is checked next. LastImage shrinks to match the shorter
                        ' list.
                        Q -= 1
                        LastImage -= 1
                    End If
                End If
                Q += 1
            Loop
            ' Clamps the cursor after removals. For example, with 3 images, cursor 2, and two
            ' removed, LastImage is 0 and the cursor becomes 0. If all are removed, it becomes -1.
            If CurrentImage > LastImage Then CurrentImage = LastImage
        End If
    End Sub

    ''' <summary>
    ''' Adding=False replaces the entry at the cursor with a freshly built record. That means
    ''' ObjectPtr and any saved zoom or scroll position are dropped.
    ''' </summary>
    Public Function AddEditNewImage(ByVal Adding As Boolean, ByVal filepath As String, ByRef Thumbnail As Image, ByVal renamed As Boolean, ByVal TitleOpt As Integer, ByVal CopyToFolder As String, ByVal keywords As String, Optional TitleValue As String = "", Optional ImageInfo As String = "", Optional ByRef PastedImage As Image = Nothing, Optional ByVal PastedImageFileName As String = "") As String
        'Returns a string indicating the result of the attempt, empty if successful.
        Dim MsgString As String = ""
        Dim Newimage As ImageDetails
        'Check for duplication of Filename
        If filepath <> "" Then
            For Each TestImage In Images
                ' The match ignores case and surrounding spaces. While editing, a match on the
                ' entry being edited is allowed.
                If Trim(LCase(TestImage.Filepath)) = Trim(LCase(filepath)) Then
                    If Adding Or Images.IndexOf(TestImage) <> CurrentImage Then
                        MsgString = "This image has already been selected and so can't be added again"
                        Exit For
                    End If
                End If
            Next
        End If
        If MsgString = "" Then
            ' The file-level duplicate check is skipped when a CopyToFolder is given, because the
            ' stored path will then change.
            If filepath <> "" And CopyToFolder = "" Then
                If GL.FindObjectByFilePath(filepath) > -1 Then
                    MsgString = "This image is already linked in the GEDCOM file and so can't be added again"
                End If
            End If
        End If
        If MsgString = "" Then
            With Newimage
                .NewImage = True
                .Filepath = filepath
                .TitleOpt = TitleOpt
                .Title = TitleValue
                .ImageThumbnail = Thumbnail
                .Keywords = keywords
                .CopyToFolder = CopyToFolder
                .ImageInfo = ImageInfo
                If TitleOpt = 1 Then 'Renaming has no meaning if the user chooses to use the input title
                    .RenameImage = False
                Else
                    .RenameImage = renamed
                End If
                If PastedImage IsNot Nothing Then
                    ' Stores a clone, so the entry does not share the caller's Image object.
                    .PastedImage = CType(PastedImage.Clone, Drawing.Image)
                Else
                    .PastedImage = Nothing
                End If
                .PastedImageFileName = PastedImageFileName
                .ObjectID = -1

                If Adding Then
                    .HasZoomPositionData = False
                    Images.Add(Newimage)
                    ' The cursor moves to the entry just added.
                    CurrentImage = Images.IndexOf(Newimage)
                Else
                    Images(CurrentImage) = Newimage
                End If
            End With
        End If
        Return MsgString
    End Function

    ''' <summary>
    ''' An existing image is kept only by ObjectID and thumbnail. Its file path is left empty and is
    ''' looked up from the ID when it is needed.
    ''' </summary>
    Public Function AddEditExistingImage(ByVal Adding As Boolean, ByVal ObjectID As Long, ByRef Thumbnail As Drawing.Image) As String
        Dim MsgString As String = ""
        'Check for duplication of Object ID
        For Each TestImage In Images
            ' Only existing-image entries are compared, so a new image and an existing one cannot
            ' be confused by an ID that happens to match.
            If TestImage.NewImage = False And TestImage.ObjectID = ObjectID Then
                If Adding Or Images.IndexOf(TestImage) <> CurrentImage Then
                    MsgString = "This image has already been selected and so can't be added again"
                    Exit For
                End If
            End If
        Next
        If MsgString = "" Then
            Dim Newimage As ImageDetails
            With Newimage
                .NewImage = False
                'The main thing we need to remember for existing images is their Object ID in the Gedcom file.
                'We can then get the filename in all circumstances.
                .ImageThumbnail = Thumbnail
                .ObjectID = ObjectID
                .Keywords = ""
                If Adding Then
                    Images.Add(Newimage)
                    CurrentImage = Images.IndexOf(Newimage)
                Else
                    Images(CurrentImage) = Newimage
                End If
            End With
        End If
        Return MsgString
    End Function

    ''' <summary>
    ''' Removes the entry at the cursor. The cursor stays on the same index, which is now the next
    ''' item, unless that index fell off the end. In that case it moves back one, reaching -1 when
    ''' the list is empty.
    ''' </summary>
    Public Sub RemoveCurrentImage()
        'ths should be called when the link with the Gedcom Object is removed.
        If CurrentImage <> -1 Then
            Images.RemoveAt(CurrentImage)
            If CurrentImage > Images.Count - 1 Then CurrentImage -= 1
        End If
    End Sub

    Public Function GetCurrentImageDetails() As ImageDetails
        If CurrentImage <> -1 Then
            Return Images(CurrentImage)
        Else
            ' The result is a structure, so this returns a default ImageDetails with all fields
            ' empty or zero, not a null reference.
            Return Nothing
        End If
    End Function

    Public Function GetImageDetails(ByVal ImageNumber As Integer) As ImageDetails
        If ImageNumber >= 0 And ImageNumber < ImageCount Then
            Return Images(ImageNumber)
        Else
            Return Nothing
        End If
    End Function

    Public Sub FileRenamed(ByVal ImageNumber As Integer, ByVal NewFilepath As String)
        ' The copy, change and write-back pattern is needed here. Changing
        ' Images(ImageNumber).Filepath directly would only change a temporary copy of the
        ' structure.
        Dim ImageData As ImageDetails = Images(ImageNumber)
        With ImageData
            .Filepath = NewFilepath
            ' Clearing RenameImage and CopyToFolder marks the rename or copy as done, so it is not
            ' repeated.
            .RenameImage = False
            .CopyToFolder = ""
        End With
        Images(ImageNumber) = ImageData
    End Sub

    Public Sub StoreNodePointer(ByVal ImageNumber As Integer, ByRef ObjNode As clsGEDCOMNode)
        Dim ImageData As ImageDetails = Images(ImageNumber)
        With ImageData
            ' The ObjectID is set only the first time, when a new image gets its object node.
            ' After that, only the pointer is refreshed.
            If .NewImage Then
                .NewImage = False
                .ObjectID = GL.GetTopLevelIDFromNode(ObjNode)
            End If
            .ObjectPtr = ObjNode
        End With
        Images(ImageNumber) = ImageData
    End Sub

    Public Function GetThumbnailView() As Thumbnailviewer
        Dim Thumb As New Thumbnailviewer
        If CurrentImage = -1 Then
            Thumb.imagecount = 0
            Thumb.LeftBut = False
            Thumb.RightBut = False
        Else
            ' Picks the two-slot view when there are at least two images. Example with 3 images:
            ' cursor 2 shows images 1 and 2, with slot 2 selected and only the left arrow shown.
            ' Cursor 0 shows images 0 and 1, with slot 1 selected and only the right arrow shown.
            Select Case Images.Count - 1
                Case Is >= 1
                    Thumb.imagecount = 2
                    Thumb.RightBut = False
                    Thumb.LeftBut = False
                    If CurrentImage = Images.Count - 1 Then
                        Thumb.Selectedimage = 2
                        Thumb.Image1 = Images(CurrentImage - 1).ImageThumbnail
                        Thumb.Image2 = Images(CurrentImage).ImageThumbnail
                        If CurrentImage - 1 >= 0 Then Thumb.LeftBut = True
                    Else
                        Thumb.Selectedimage = 1
                        Thumb.Image1 = Images(CurrentImage).ImageThumbnail
                        Thumb.Image2 = Images(CurrentImage + 1).ImageThumbnail
                        If CurrentImage > 0 Then Thumb.LeftBut = True
                        If CurrentImage < Images.Count - 1 Then Thumb.RightBut = True
                    End If
                ' With a single image, only slot 1 is filled and both arrows stay off.
                Case Else
                    Thumb.imagecount = 1
                    Thumb.Selectedimage = 1
                    Thumb.Image1 = Images(CurrentImage).ImageThumbnail
            End Select
            If Images(CurrentImage).PastedImage IsNot Nothing Then
                ' The pasted image is cloned for the view, so the caller gets its own copy.
                Thumb.PastedImage = CType(Images(CurrentImage).PastedImage.Clone, Drawing.Image)
            Else
                Thumb.PastedImage = Nothing
            End If

            If Images(CurrentImage).NewImage = True Then
                Thumb.Filepath = Images(CurrentImage).Filepath
            Else
                Dim ObjTitle As String = ""
                Dim FileForm As String = ""
                Thumb.Filepath = ""
                ' For existing images, the path is not stored in the entry. Thumb.Filepath is
                ' passed here with the ObjectID, and the title and form values that come back are
                ' not used.
                GL.GetObjectBasicInformation(Images(CurrentImage).ObjectID, Thumb.Filepath, ObjTitle, FileForm)
            End If
        End If
        Return Thumb
    End Function

    Public Function GetMainFormThumbnailView() As MainFormThumbNailViewer
        Dim Thumb As New MainFormThumbNailViewer
        Thumb.TotalImages = Images.Count
        If Thumb.TotalImages >= 2 Then Thumb.Image2 = Images(1).ImageThumbnail
        If Thumb.TotalImages >= 1 Then Thumb.Image1 = Images(0).ImageThumbnail
        Return Thumb
    End Function


    Public Sub RightButClicked()
        ' Both arrow handlers stop at the ends of the list, so the cursor never leaves the range 0
        ' to Count-1.
        If CurrentImage < Images.Count - 1 Then CurrentImage += 1
    End Sub
    Public Sub LeftButClicked()
        If CurrentImage > 0 Then CurrentImage -= 1
    End Sub

    ''' <summary>
    ''' Matches the layout from GetThumbnailView. The current image is in the left slot unless it is
    ''' the last one. So a left click only moves back when the cursor is on the last item, and a
    ''' right click moves forward.
    ''' </summary>
    Public Sub ThumbnailClicked(ByVal Left As Boolean)
        If Left Then
            If CurrentImage = Images.Count - 1 And CurrentImage > 0 Then
                CurrentImage -= 1
            End If
        Else
            If CurrentImage < Images.Count - 1 Then CurrentImage += 1
        End If
    End Sub

    Public Sub UpdateCurrentImageThumbNail(ByRef Thumbnail As Image)
        UpdateImageThumbNail(Thumbnail, CurrentImage)
    End Sub

    ''' <summary>
    ''' ImageID is a list index, not an ObjectID. The structure is copied out and written back, as
    ''' in FileRenamed.
    ''' </summary>
    Public Sub UpdateImageThumbNail(ByRef Thumbnail As Image, ByVal ImageID As Integer)
        Dim ImageData As ImageDetails = Images(ImageID)
        With ImageData
            .ImageThumbnail = Thumbnail
        End With
        Images(ImageID) = ImageData
    End Sub

    Public Sub RememberCurrentImageLocation(ByVal ZoomLevel As Integer, ByVal HScrollPercent As Single, ByVal vScrollPercent As Single)
        'this function is called from the shutdown routine of the ImageViewer form to store the size and position for the current image
        If CurrentImage > -1 Then
            Dim ImageData As ImageDetails = Images(CurrentImage)
            With ImageData
                .ZoomLevel = ZoomLevel
                .HScrollPercent = HScrollPercent
                .vScrollPercent = vScrollPercent
                ' The flag tells a later reader that the zoom and scroll values were actually
                ' saved. A fresh entry leaves them at zero.
                .HasZoomPositionData = True
            End With
            Images(CurrentImage) = ImageData
        End If

    End Sub

    ''' <summary>
    ''' Replaces the whole list with the images linked to the given source. Each ID is added with no
    ''' thumbnail, and the result of AddEditExistingImage is ignored, so repeated IDs are quietly
    ''' dropped.
    ''' </summary>
    Public Sub GetImagesFromSource(ByVal SourceID As Long)
        'Clear the current Images
        'Get the Object pointers for the Source images
        Dim ObjIDList As List(Of Long) = Nothing

        GL.GetSourceImages(SourceID, ObjIDList)
        ClearImages()

        If ObjIDList IsNot Nothing Then
            For Each ZObjID In ObjIDList
                AddEditExistingImage(True, ZObjID, Nothing)
            Next
            ' Resets the cursor to the first image, instead of leaving it on the last one added.
            CurrentImage = 0
        End If
    End Sub
End Class

''' <summary>
''' One node of a linked tree. Siblings are joined through NextNode and PrevNode, children through
''' FirstChild and LastChild, and Parent points upward.
''' </summary>
Public Class clsGEDCOMNode : Implements IDisposable
    Public Enum TopLevelNodeTypes
        gcOther = 0
        gcIndividual = 1
        gcSource = 2
        gcObject = 3
        gcFamily = 4
        gcNote = 5
        gcRepository = 6
        gcSourceTemplate = 7
    End Enum

    Public Level As Byte
    Public keyword As String
    Public value As String
    ''' <summary>
    ''' Stays -1 unless the constructor finds a level-0 "@…@" keyword.
    ''' </summary>
    Public TopLevelID As Long = -1
    Public nodetype As TopLevelNodeTypes = TopLevelNodeTypes.gcOther

    'Links to other records
    Public NextNode As clsGEDCOMNode = Nothing
    Public PrevNode As clsGEDCOMNode = Nothing
    Public FirstChild As clsGEDCOMNode = Nothing
    Public LastChild As clsGEDCOMNode = Nothing
    Public Parent As clsGEDCOMNode = Nothing
    Public RootNode As clsGEDCOMNode = Nothing
    Public RelatedNodeList As List(Of clsGEDCOMNode)


    Sub New(ByRef newLevel As Byte, ByRef newkeyword As String, ByRef newvalue As String)
        'This can be called for data input or during creation of a copy of another node
        If newvalue.Contains(Chr(13)) = True Or newvalue.Contains(Chr(10)) = True Then
            newvalue = newvalue.Replace(Chr(13), "").Replace(Chr(10), " ")
        End If
        Level = newLevel
        keyword = newkeyword.ToUpper
        value = newvalue

        ' Only level-0 keywords that start with "@" are treated as record identifiers. All other
        ' nodes are gcOther.
        If newLevel = 0 And keyword.StartsWith("@") = True Then
            If keyword.Length >= 4 Then
                If keyword.EndsWith("@") AndAlso keyword.StartsWith("@@") = False Then
                    ' The type letter and both "@" signs are skipped. For example, "@I12@" has
                    ' length 5, so Substring(2, 2) gives "12" and TopLevelID becomes 12. If the
                    ' text is not numeric, TryParse sets TopLevelID to 0.
                    Long.TryParse(keyword.Substring(2, keyword.Length - 3), TopLevelID)
                End If
            End If
            ' The record type comes from the character right after the first "@".
            Select Case keyword.Chars(1)
                Case "I"c
                    nodetype = TopLevelNodeTypes.gcIndividual
                Case "O"c
                    nodetype = TopLevelNodeTypes.gcObject
                Case "S"c
                    nodetype = TopLevelNodeTypes.gcSource
                Case "F"c
                    nodetype = TopLevelNodeTypes.gcFamily
                Case "N"c
                    nodetype = TopLevelNodeTypes.gcNote
                Case "R"c
                    nodetype = TopLevelNodeTypes.gcRepository
                Case "T"c
                    nodetype = TopLevelNodeTypes.gcSourceTemplate
                Case Else
                    nodetype = TopLevelNodeTypes.gcOther
            End Select
        Else
            nodetype = TopLevelNodeTypes.gcOther
        End If
    End Sub

    Public Function IsFactNode() As Boolean
        ' The keyword is already upper-cased in the constructor, so these tags match whatever case
        ' was used in the input.
        Select Case keyword.ToUpper
            'Individual events
            Case "BIRT", "CHR", "DEAT", "BURI", "CREM", "ADOP", "BAPM", "BARM", "BASM", "BLES", "CHRA", "CONF", "FCOM",
                    "ORDN", "NATU", "EMIG", "IMMI", "CENS", "PROB", "WILL", "GRAD", "RETI", "EVEN"
                Return True
            'Standard Individual attributes
            Case "CAST", "DSCR", "EDUC", "IDNO", "NATI", "NCHI", "NMR", "OCCU", "PROP", "RELI", "RESI", "SSN", "TITL"
                Return True
            Case "_ATTR", "FACT"
                Return True
            'Events for partnerships
            Case "ANUL", "DIV", "DIVF", "ENGA", "MARR", "MARB", "MARC", "MARL", "MARS"
                Return True
            Case Else
                'Note this includes Cause of death and _MILT which aren't treated as facts in this system
                Return False
        End Select

    End Function

    Public ReadOnly Property FullData()
        Get
            ' RTrim stops a trailing space when value is empty. Level 1, "BIRT" and "" give "1
            ' BIRT", while "Y" as the value gives "1 BIRT Y".
            Return CStr(Level) & " " & keyword & RTrim(" " & value)
        End Get
    End Property

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Me.disposedValue = True
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
