' Keeps every option in the shared _options collection, keyed by section code plus name, where
' each strucOption entry carries a type code (1 string, 2 Boolean, 3 integer), its value and flags
' saying whether it should be saved and written to XML. The Get methods return a value only when
' the entry's type code matches, and the Set methods create a typed entry or update the value of
' an existing one. Form positions, sizes, maximised state and splitter distances are stored as
' string options under the form's lower-cased name, so SaveFormSize writes the keys that
' LoadFormSize and ReturnFormLocationSize later read back. Backups are built by zipping the
' settings folder and adding an XML export of the options, and the Documents path lookup falls
' back to a remembered or user-chosen folder.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.IO.Compression
Imports System.Xml

Partial Public Class clsOptions

    Private Sub SaveSettingsToZIP(ByVal FilePath As String)

        Try

            ' ZipFile.CreateFromDirectory throws if the destination file already exists, so any
            ' earlier backup at this path is removed first.
            If IO.File.Exists(FilePath) Then IO.File.Delete(FilePath)

            ZipFile.CreateFromDirectory(GetStringValue("Settings Folder"), FilePath)

            ' Now add the XML file into the ZIP
            Dim TempXMLOptionsFile As String = IO.Path.GetTempFileName()
            ' The options export goes to a temporary file on disk because CreateEntryFromFile
            ' copies from a file path; the Finally removes that temp file even when the export or
            ' the ZIP update fails.
            Try
            SaveOrLoadOptionsXML(True, TempXMLOptionsFile)
            ' The archive written a moment ago is reopened in Update mode so the extra entry can
            ' be appended beside the folder contents.
            Using MyZip As ZipArchive = ZipFile.Open(FilePath, ZipArchiveMode.Update)
                ZipFileExtensions.CreateEntryFromFile(MyZip, TempXMLOptionsFile, "RegSettings.xml")
            End Using
            Finally
                IO.File.Delete(TempXMLOptionsFile)
            End Try

        Catch ex As Exception
            ' Any failure, whether deleting, zipping, exporting or adding the entry, ends here
            ' with a single message and no rethrow.
            ASMessageBox("Unable to create the backup file '" & FilePath & "'." & vbCrLf & vbCrLf & "Error: " & ex.Message, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, Nothing)
        End Try

    End Sub

    Public Sub RestoreASOptions()

        ' An empty path from the chooser means nothing was picked, so no restore dialog is shown.
        Dim FilePath As String = RestoreOptionsFileChoose()
        If FilePath <> "" Then
            Dim frmRecover As New frmRecover
            ChangeStartUpPositionIfNecessary(frmRecover, frmMain)
            frmRecover.ShowDialog(FilePath)
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
            ' explicitly here.
            frmRecover.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Every value is saved as a string in the default section with SaveToXML set to False when the
    ''' key is first created, and each key is the trimmed, lower-cased form name plus a suffix, e.g.
    ''' a form named "frmMain" gives "frmmain_X".
    ''' </summary>
    Public Sub SaveFormSize(ByRef Thisform As Form, Optional ByVal RecordMaximiseStatus As Boolean = False, Optional ByVal Closing As Boolean = False)

        If RecordMaximiseStatus Then
            If Thisform.WindowState = FormWindowState.Maximized Then
                SetStringValue(Thisform.Name.Trim.ToLower & "_Max", "1", "00", True, False)
            Else
                SetStringValue(Thisform.Name.Trim.ToLower & "_Max", "0", "00", True, False)
            End If
        End If

        Dim CurrentWindowState As FormWindowState = Thisform.WindowState
        ' The form is switched to Normal before its bounds are read, so a maximised or minimised
        ' form records its restored size and position rather than the full-screen or minimised
        ' ones.
        Thisform.WindowState = FormWindowState.Normal

        ' Splitter distances are read after the switch to Normal, so they match the layout
        ' LoadFormSize rebuilds at the saved size.
        If Thisform Is My.Forms.m_frmMain And CurrentEntryType <> "10" Then
            SetStringValue(Thisform.Name.Trim.ToLower & "_SpltIndividuals", frmMain.SpltIndividuals.SplitterDistance.ToString.Trim, "00", True, False)
            SetStringValue(Thisform.Name.Trim.ToLower & "_SpltIndividual", frmMain.SplitIndividual.SplitterDistance.ToString.Trim, "00", True, False)
            SetStringValue(Thisform.Name.Trim.ToLower & "_SpltMain", frmMain.SpltMain.SplitterDistance.ToString.Trim, "00", True, False)
            SetStringValue(Thisform.Name.Trim.ToLower & "_SpltMainLeft", frmMain.SpltMainLeft.SplitterDistance.ToString.Trim, "00", True, False)
            SetStringValue(Thisform.Name.Trim.ToLower & "_SpltSourceTextNote", frmMain.SpltSourceTextNote.SplitterDistance.ToString.Trim, "00", True, False)
            SetStringValue(Thisform.Name.Trim.ToLower & "_SpltFamily", frmMain.SpltFamily.SplitterDistance.ToString.Trim, "00", True, False)
        ElseIf Thisform Is AncestralSourcesGlobals.ImageForm Then
            SetStringValue(Thisform.Name.Trim.ToLower & "_ImageSidePanelWidth", AncestralSourcesGlobals.ImageForm.ImageSidePanelWidth.ToString.Trim, "00", True, False)
        End If

        SetStringValue(Thisform.Name.Trim.ToLower & "_X", Thisform.Left.ToString.Trim, "00", True, False)
        SetStringValue(Thisform.Name.Trim.ToLower & "_Y", Thisform.Top.ToString.Trim, "00", True, False)
        SetStringValue(Thisform.Name.Trim.ToLower & "_XSize", Thisform.Width.ToString.Trim, "00", True, False)
        SetStringValue(Thisform.Name.Trim.ToLower & "_YSize", Thisform.Height.ToString.Trim, "00", True, False)

        ' When the form is closing it is left in Normal state; otherwise the state captured before
        ' the switch is put back.
        If Closing = False Then
            If CurrentWindowState <> FormWindowState.Normal Then Thisform.WindowState = CurrentWindowState
        End If

    End Sub

    ''' <summary>
    ''' The result reports whether a saved position exists, judged only by the _X key; when it is
    ''' set, the _Y, _XSize and _YSize values must also hold integers or CInt raises an exception.
    ''' </summary>
    Public Function ReturnFormLocationSize(ByRef thisform As Form, ByRef Formlocation As Point, ByRef Formsize As Size) As Boolean

        If GetStringValue(thisform.Name.Trim.ToLower & "_X") = "" Then
            ReturnFormLocationSize = False
        Else
            Formlocation = New Point(CInt(GetStringValue(thisform.Name.Trim.ToLower & "_X")), CInt(GetStringValue(thisform.Name.Trim.ToLower & "_Y")))
            Formsize = New Size(CInt(GetStringValue(thisform.Name.Trim.ToLower & "_XSize")), CInt(GetStringValue(thisform.Name.Trim.ToLower & "_YSize")))
            ReturnFormLocationSize = True
        End If

    End Function

    Public Sub LoadFormSize(ByRef Thisform As Form, Optional ByVal RecordMaximiseStatus As Boolean = False)

        ' An empty _X value, whether the key is missing or was blanked by
        ' SaveDefaultBlankFormSize, selects the default geometry branch below.
        If GetStringValue(Thisform.Name.Trim.ToLower & "_X") <> "" Then

            Dim X As Long = CLng(GetStringValue(Thisform.Name.Trim.ToLower & "_X"))
            Dim Y As Long = CLng(GetStringValue(Thisform.Name.Trim.ToLower & "_Y"))
            Dim XSize As Long = CLng(GetStringValue(Thisform.Name.Trim.ToLower & "_XSize"))
            Dim YSize As Long = CLng(GetStringValue(Thisform.Name.Trim.ToLower & "_YSize"))

            ' A saved window counts as visible if either its top-left corner or a point at its
            ' horizontal centre, a quarter of the way down, lies in any screen's working area;
            ' e.g. X=100, Y=50, XSize=800, YSize=600 tests (100,50) and (500,200).
            Dim OnScreen As Boolean = False
            For Each s As Screen In Screen.AllScreens
                Dim CentreOfWindowPoint As New Point(CInt(X + XSize * 0.5), CInt(Y + YSize * 0.25))
                Dim TopLeftPoint As New Point(CInt(X), CInt(Y))
                If s.WorkingArea.Contains(CentreOfWindowPoint) Or s.WorkingArea.Contains(TopLeftPoint) Then
                    OnScreen = True
                End If
            Next

            ' If no screen contains either point, nothing is applied and the form keeps the
            ' position and size it already had.
            If OnScreen = True Then

                Thisform.Left = CInt(X)
                Thisform.Top = CInt(Y)
                Thisform.Width = CInt(XSize)
                Thisform.Height = CInt(YSize)

                If Thisform Is My.Forms.m_frmMain Then
                    If GetStringValue(Thisform.Name.Trim.ToLower & "_SpltIndividuals") <> "" Then
                        ' Splitters are restored in this order, and the first value that fails
                        ' conversion or is rejected by its splitter skips all the later ones
                        ' without reporting an error.
                        Try
                            frmMain.SpltIndividuals.SplitterDistance = CInt(GetStringValue(Thisform.Name.Trim.ToLower & "_SpltIndividuals"))
                            frmMain.SplitIndividual.SplitterDistance = CInt(GetStringValue(Thisform.Name.Trim.ToLower & "_SpltIndividual"))
                            frmMain.SpltMain.SplitterDistance = CInt(GetStringValue(Thisform.Name.Trim.ToLower & "_SpltMain"))
                            frmMain.SpltMainLeft.SplitterDistance = CInt(GetStringValue(Thisform.Name.Trim.ToLower & "_SpltMainLeft"))
                            frmMain.SpltSourceTextNote.SplitterDistance = CInt(GetStringValue(Thisform.Name.Trim.ToLower & "_SpltSourceTextNote"))
                            If GetStringValue(Thisform.Name.Trim.ToLower & "_SpltFamily") <> "" Then   ' In case it was never recorded, so won't exist
                                frmMain.SpltFamily.SplitterDistance = CInt(GetStringValue(Thisform.Name.Trim.ToLower & "_SpltFamily"))
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                ElseIf Thisform Is AncestralSourcesGlobals.ImageForm Then
                    If GetStringValue(Thisform.Name.Trim.ToLower & "_ImageSidePanelWidth") <> "" Then
                        Try
                            AncestralSourcesGlobals.ImageForm.ImageSidePanelWidth = CInt(GetStringValue(Thisform.Name.Trim.ToLower & "_ImageSidePanelWidth"))
                        Catch ex As Exception

                        End Try
                    End If
                End If

                ' The maximised flag is applied last, after the normal bounds are set, so
                ' un-maximising later returns to the saved size.
                If RecordMaximiseStatus Then
                    If GetStringValue(Thisform.Name.Trim.ToLower & "_Max") = "1" Then
                        Thisform.WindowState = FormWindowState.Maximized
                    Else
                        Thisform.WindowState = FormWindowState.Normal
                    End If
                End If

            End If

        Else

            ' With no saved geometry the form fills 90% of the primary screen and is centred; e.g.
            ' on 1920x1080 it becomes 1728x972 at Left 96, Top 54.
            Dim Width As Integer = CInt(Screen.PrimaryScreen.Bounds.Width * 0.9)
            Dim Height As Integer = CInt(Screen.PrimaryScreen.Bounds.Height * 0.9)
            Thisform.Width = Width
            Thisform.Height = Height
            Thisform.Left = CInt((Screen.PrimaryScreen.Bounds.Width - Width) / 2)
            Thisform.Top = CInt((Screen.PrimaryScreen.Bounds.Height - Height) / 2)

            If Thisform Is My.Forms.m_frmMain Then
            ' Set the default split positions
            frmMain.SpltMainLeft.SplitterDistance = CInt(frmMain.SpltMainLeft.Height * 0.65)
            ' Default splitter distances are fractions of each splitter's current height or width,
            ' e.g. SpltMainLeft at 1000 pixels high gets 650.
            frmMain.SpltSourceTextNote.SplitterDistance = CInt(frmMain.SpltSourceTextNote.Height * 0.8)
            frmMain.SpltMain.SplitterDistance = CInt(frmMain.SpltMain.Width * 0.7)

            frmMain.SpltIndividuals.SplitterDistance = CInt(frmMain.SpltIndividuals.Height * 0.2)
            frmMain.SplitIndividual.SplitterDistance = CInt(frmMain.SplitIndividual.Height * 0.3)

            frmMain.SpltFamily.SplitterDistance = CInt(frmMain.SpltFamily.Height * 0.6)
            End If

        End If

        ' Both lists are resized to fill their panels whichever branch ran, because the splitter
        ' distances set above change the panel heights.
        If Thisform Is My.Forms.m_frmMain Then
            frmMain.lstAllIndividuals.Height = frmMain.SpltIndividuals.Panel1.Height - frmMain.lstAllIndividuals.Top
            frmMain.lstCensusBMDHistory.Height = frmMain.PanCensusBMD.Height - frmMain.lstCensusBMDHistory.Top
        End If

    End Sub

    ''' <summary>
    ''' Writes blank geometry keys so they exist for editing; an empty _X makes LoadFormSize use the
    ''' defaults, and existing values for these keys are overwritten with "". The name is
    ''' lower-cased but not trimmed, and the comparisons below are case-sensitive under Option
    ''' Compare Binary.
    ''' </summary>
    Public Sub SaveDefaultBlankFormSize(ByRef ThisformName As String, Optional ByVal RecordMaximiseStatus As Boolean = False)

        'For populating a record of the current size which can then be edited in the Options Registry Editor screen
        SetStringValue(ThisformName.ToLower & "_X", "", "00", True, False)
        SetStringValue(ThisformName.ToLower & "_Y", "", "00", True, False)
        SetStringValue(ThisformName.ToLower & "_XSize", "", "00", True, False)
        SetStringValue(ThisformName.ToLower & "_YSize", "", "00", True, False)

        If RecordMaximiseStatus Then SetStringValue(ThisformName.ToLower & "_Max", "0", "00", True, False)

        If ThisformName = "frmMain" Then
            SetStringValue(ThisformName.ToLower & "_X", "", "00", True, False)
            SetStringValue(ThisformName.ToLower & "_Y", "", "00", True, False)
            SetStringValue(ThisformName.ToLower & "_XSize", "", "00", False, True)
            SetStringValue(ThisformName.ToLower & "_YSize", "", "00", True, False)

            SetStringValue(ThisformName.ToLower & "_SpltIndividuals", "", "00", True, False)
            SetStringValue(ThisformName.ToLower & "_SpltIndividual", "", "00", True, False)
            SetStringValue(ThisformName.ToLower & "_SpltMain", "", "00", True, False)
            SetStringValue(ThisformName.ToLower & "_SpltMainLeft", "", "00", True, False)
            SetStringValue(ThisformName.ToLower & "_SpltSourceTextNote", "", "00", True, False)
            SetStringValue(ThisformName.ToLower & "_SpltFamily", "", "00", True, False)
        End If

        If ThisformName = "frmImageViewer" Then
            SetStringValue(ThisformName.ToLower & "_ImageSidePanelWidth", "", "00", True, False)
        End If

    End Sub

    ''' <summary>
    ''' The lookup key is the section code followed by the name, e.g. "00" and "frmmain_X" give
    ''' "00frmmain_X". Both a missing key and an entry of another type return "", so callers cannot
    ''' tell an unset option from an empty one.
    ''' </summary>
    Public Function GetStringValue(ByVal t As String, Optional ByVal sect As String = "00") As String
        Dim o As strucOption = New strucOption
        If _options.TryGetValue(sect & t, o) Then
            If o.type = 1 Then
                Return o.strvalue
            Else
                If DebugMode Then ASMessageBox("Wrong call to GetStringValue " & t & ", " & sect, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Splits the stored string on every ";", keeping empty items, so "a;;b" yields three entries;
    ''' entries that are not strings give an empty list.
    ''' </summary>
    Public Function GetSplitStringValue(ByVal t As String, Optional ByVal sect As String = "00") As ArrayList
        Dim o As strucOption = _options.Item(sect & t)
        If o.type = 1 Then
            Return New ArrayList(Split(o.strvalue, ";", Compare:=CompareMethod.Binary))
        Else
            Return New ArrayList
        End If
    End Function

    ''' <summary>
    ''' Keeps only items that start with "TEXT:" or "TYPE:" in any letter case, stores the type in
    ''' upper case and the text after the first colon as the value; e.g. "type:Birth;Text:Born
    ''' in;other" gives (TYPE, "Birth") and (TEXT, "Born in"), and "other" is dropped.
    ''' </summary>
    Public Function GetSplitStringTypeAndValue(ByVal t As String, sect As String) As List(Of strucSplitStringTypeAndValue)
        Dim o As strucOption = _options.Item(sect & t)
        Dim List As New List(Of strucSplitStringTypeAndValue)
        If o.type = 1 Then
            Dim AC As ArrayList = New ArrayList(Split(o.strvalue, ";", Compare:=CompareMethod.Binary))
            For Each Item As String In AC
                Dim NewTypeAndValue As strucSplitStringTypeAndValue
                If Item.StartsWith("TEXT:", StringComparison.CurrentCultureIgnoreCase) Then
                    NewTypeAndValue.type = "TEXT"
                ElseIf Item.StartsWith("TYPE:", StringComparison.CurrentCultureIgnoreCase) Then
                    NewTypeAndValue.type = "TYPE"
                Else
                    NewTypeAndValue.type = ""
                End If
                If NewTypeAndValue.type <> "" Then
                    NewTypeAndValue.value = Item.Substring(Item.IndexOf(":") + 1, Item.Length - (Item.IndexOf(":") + 1))
                    List.Add(NewTypeAndValue)
                End If
            Next
        End If
        Return List
    End Function

    Public Function GetBooleanValue(ByVal t As String, Optional ByVal sect As String = "00") As Boolean
        Dim o As strucOption = _options.Item(sect & t)
        ' Only entries created with type code 2 hold a Boolean; any other type returns False, with
        ' a message only in DebugMode.
        If o.type = 2 Then
            Return o.Booleanvalue
        Else
            If DebugMode Then ASMessageBox("Wrong call to GetBooleanValue " & t & ", " & sect, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Return False
        End If
    End Function

    Public Function GetIntegerValue(ByVal t As String, Optional ByVal sect As String = "00") As Integer
        Dim o As strucOption = _options.Item(sect & t)
        ' Only entries created with type code 3 hold an integer; any other type returns 0, with a
        ' message only in DebugMode.
        If o.type = 3 Then
            Return o.intvalue
        Else
            If DebugMode Then ASMessageBox("Wrong call to GetIntegerValue " & t & ", " & sect, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
            Return 0
        End If
    End Function

    Public Sub SetStringValue(ByVal t As String, ByVal v As String, Optional ByVal sect As String = "00", Optional ByVal SaveSetting As Boolean = True, Optional ByVal SaveToXML As Boolean = True)
        Dim o As strucOption = New strucOption
        ' For an existing key only the value changes; its type code and its SaveSetting and
        ' SaveToXML flags stay as first created, so the optional flag arguments matter only for
        ' new keys.
        If _options.TryGetValue(sect & t, o) Then
            o.strvalue = v
        Else
            o = New strucOption
            o.type = 1
            o.strvalue = v
            o.SaveSetting = SaveSetting
            o.SaveToXML = SaveToXML
        End If
        ' The change time is stamped on both new and updated entries, and storing o back under the
        ' same key covers both inserting and replacing.
        o.DateTimeChanged = Now
        _options(sect & t) = o
    End Sub

    Public Sub SetBooleanValue(ByVal t As String, ByVal v As Boolean, Optional ByVal sect As String = "00", Optional ByVal SaveSetting As Boolean = True, Optional ByVal SaveToXML As Boolean = True)
        Dim o As strucOption = New strucOption
        ' Existing entries keep their type code, so a Boolean written to a key first created as
        ' another type sets Booleanvalue but GetBooleanValue still returns False.
        If _options.TryGetValue(sect & t, o) Then
            o.Booleanvalue = v
        Else
            o = New strucOption
            o.type = 2
            o.Booleanvalue = v
            o.SaveSetting = SaveSetting
            o.SaveToXML = SaveToXML
        End If
        o.DateTimeChanged = Now
        _options(sect & t) = o
    End Sub

    Public Sub SetIntegerValue(ByVal t As String, ByVal v As Integer, Optional ByVal sect As String = "00", Optional ByVal SaveSetting As Boolean = True, Optional ByVal SaveToXML As Boolean = True)
        Dim o As strucOption = New strucOption
        ' As with the other setters, a key that already exists keeps its original type code and
        ' save flags and only intvalue is replaced.
        If _options.TryGetValue(sect & t, o) Then
            o.intvalue = v
        Else
            o = New strucOption
            o.type = 3
            o.intvalue = v
            o.SaveSetting = SaveSetting
            o.SaveToXML = SaveToXML
        End If
        o.DateTimeChanged = Now
        _options(sect & t) = o
    End Sub

    Private Sub DeleteOptionsKeyIfExists(ByVal t As String, Optional ByVal sect As String = "00")
        ' Removing an absent key is treated as a no-op rather than an error.
        If _options.ContainsKey(sect & t) Then
            _options.Remove(sect & t)
        End If
    End Sub

    Public Function GetUserDocumentsPath() As String

        ' Get My Documents location

        Dim DocumentsLocation As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ' Uses the Documents folder reported by the system when it is non-empty; otherwise it
        ' tries a remembered CustomDocumentsFolder option before asking the user.
        If DocumentsLocation Is Nothing OrElse DocumentsLocation = "" Then
            ' Documents path is Nothing - there could be an issue with current user account
            ' First check to see whether we have recorded a previous confirmed location for the Documents folder. This isn't a standard registry key, 
            ' but one kept just in case the Documents folder location isn't recorded for the user
            Dim CustomPath As String = GetStringValue("CustomDocumentsFolder")
            If IO.Directory.Exists(CustomPath) Then
                Return CustomPath
            Else
                ' This is a serious error - the My Documents path is missing, being Nothing or ""
                ' Prompt user to locate their My Documents folder
                ASMessageBox("Your Windows user account doesn't have a Documents folder specified. This is an unusual situation. Please use the following dialog to specify the location of your Documents folder.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1, Nothing)
                ' The loop ends only by returning an existing folder, so cancelling the dialog or
                ' choosing a missing folder opens it again.
                Do
                    Using MyFolderBrowserDialog As New FolderBrowserDialog
                    MyFolderBrowserDialog.Description = "Please select your Documents folder"
                    If MyFolderBrowserDialog.ShowDialog() = DialogResult.OK Then
                        CustomPath = MyFolderBrowserDialog.SelectedPath
                        If IO.Directory.Exists(CustomPath) Then
                            ' Record new Documents location
                            SetStringValue("CustomDocumentsFolder", CustomPath, "00", True, True)
                            ' Exit loop
                            Return CustomPath
                        End If
                    End If
                    End Using
                Loop
            End If
        Else
            Return DocumentsLocation
        End If

    End Function

End Class
