' Keeps a list of associated-individual templates in memory and keeps it in step with two XML
' files: a per-user copy in the settings folder and a default copy beside the executable. The
' constructor loads the user file and compares its Version attribute with the application and the
' default file. When the default file is newer it calls ResetSettings, which merges default
' entries into AITypes and writes the whole list back to the user file.
' SaveorLoadAssociatedIndividualXML works in both directions, matching each Entry node to a record
' by SourceType plus TitlePrevious. File errors are shown through ASMessageBox, and a missing
' default file or a failed first copy ends the process.
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.ComponentModel

Public Class clsAssociatedIndividuals
    ''' <summary>
    ''' Values are stored in XML as their integer positions, from AINotRecorded = 0 to AIWitnessRole
    ''' = 7, so reordering or inserting members would change the meaning of saved files.
    ''' </summary>
    Public Enum enumAssocMethod
        AINotRecorded
        AIAssocStruc
        AILocalNote
        AICustomEvent
        AICustomAttr
        AIAssocTwoWayStruc
        AILinkedNotes
        AIWitnessRole
    End Enum
    ''' <summary>
    ''' One template record; because it is a class, the entries in AITypes are references, and
    ''' changes made through a found record change the list item itself.
    ''' </summary>
    Public Class AIType
        Public Title As String = ""
        Public SourceType As String
        Public InFileOption As Integer
        Public InFileMethod As enumAssocMethod
        Public InFileDescription As String = ""
        Public InFileDescription2 As String = ""
        Public InFileNote As String = ""
        Public JustNameMethod As enumAssocMethod
        Public JustNameDescription As String = ""
        Public JustNameNote As String = ""
        ''' <summary>
        ''' Read from and written to the Modified element as "1" or "0"; it decides whether a reset
        ''' from the default file replaces, skips or backs up the record.
        ''' </summary>
        Public Modified As Boolean = False
        ''' <summary>
        ''' Marks the record to be written on the next save; a save pass clears it after replacing
        ''' or appending the record's node.
        ''' </summary>
        Public Save As Boolean = False
        ''' <summary>
        ''' The title as it stands in the user file, used to find the record's existing node even
        ''' after Title has been renamed; it is empty only for the blank record
        ''' FindAssociatedIndividualType returns on no match.
        ''' </summary>
        Public TitlePrevious As String = ""
    End Class
    ''' <summary>
    ''' The shared in-memory template list that loading adds to and saving reads from.
    ''' </summary>
    Public AITypes As New List(Of AIType)
    ''' <summary>
    ''' Taken from the user file's root Version attribute only when the user file is loaded, not
    ''' when importing or saving.
    ''' </summary>
    Private AssociatedIndividualsVersion As String = ""
    ''' <summary>
    ''' True while the user file, rather than an import file, is being loaded; it limits the "2.0.0"
    ''' description swap to user data.
    ''' </summary>
    Private LoadingUserFile As Boolean = False

    Public Sub New()
        Dim ForceUpdate As Boolean = False

        ' The user file must be loaded first, because it sets AssociatedIndividualsVersion and
        ' fills AITypes for the version checks and modified count below.
        SaveorLoadAssociatedIndividualXML(False)

        If Lanlevo_Sources_Functions.IsLaterVersion(Lanlevo_Sources_Functions.GetApplicationProductVersion, AssociatedIndividualsVersion) Or ForceUpdate Then
            ' An update is offered only if the default file's own version is later than the
            ' user's; otherwise only the version stamp is refreshed.
            If Lanlevo_Sources_Functions.IsLaterVersion(GetVersionMainAssociatedIndividualsFile(), AssociatedIndividualsVersion) Then
                Dim dr As DialogResult = DialogResult.Yes
                Dim PreserveModifiedTemplates As Boolean = False
                ' With no modified templates dr stays Yes, so every template is replaced without
                ' asking.
                If ModifiedItemsCount() > 0 Then
                    If IsLaterVersion("4.1.0", AssociatedIndividualsVersion) Then
                        If AssociatedIndividualsVersion = "4.0.1" Then
                            ' Runs before the question is asked, so unmodified "god-parents"
                            ' records are removed from AITypes before ResetSettings reloads from
                            ' the default file.
                            SetGodParentsToDelete()
                        End If
                        dr = ASMessageBox("There are updated Associated Individuals templates with this version of Ancestral Sources" & _
                                            " that take advantage of the Witness facilities available in Family Historian 6. " & vbCrLf & vbCrLf &
                                            "Are you happy for any Associated Individuals templates you have modified to be overwritten. Clicking 'No' will retain templates you've modified but renamed to start with 'Copy of'", "Ancestral Sources", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        ' In this branch No does not skip the reset; it turns into a full reset
                        ' that keeps modified templates as renamed "Copy of" entries.
                        If dr = DialogResult.No Then
                            dr = DialogResult.Yes
                            PreserveModifiedTemplates = True
                        End If
                    Else
                        dr = ASMessageBox("There are updated Associated Individuals templates with this version of Ancestral Sources. Choose 'Yes' to also replace all those you have modified. Choose 'No' if you wish to preserve the templates you have modified." &
                                            vbCrLf & vbCrLf & "If you choose 'No' then you can load them in at any time by choosing the Reset option on the Associated Individuals screen.", "Ancestral Sources", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                    End If
                End If
                If dr = DialogResult.Yes Then
                    Call ResetSettings(True, False, "", PreserveModifiedTemplates)
                Else
                    ' Passing False sets OnlyReplaceUnModifiedNodes, so only unmodified templates
                    ' are replaced from the default file.
                    Call ResetSettings(False)
                End If
            End If
            ' Stamps the user file with the application version even when no reset took place, so
            ' the same update is not offered again.
            SetCurrentVersion()
        End If

    End Sub
    Private Sub SetGodParentsToDelete()
        ' Walks backwards so RemoveAt does not shift the indexes still to be visited; the title
        ' test ignores case through ToLower.
        For i As Integer = AITypes.Count - 1 To 0 Step -1
            If AITypes(i).Title.ToLower = "god-parents" And Not AITypes(i).Modified Then
                AITypes.RemoveAt(i)
            End If
        Next
    End Sub
    Private Sub SetCurrentVersion()
        ' Also creates the user file from the default copy if it does not exist yet.
        Dim AssociatedPath As String = GetAssociatedIndividualXMLFilePath()
        If AssociatedPath = "" Then
            Lanlevo_Sources_Functions.ASMessageBox("Error updating version of Associated Individuals settings file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            Dim sxd As New XmlDocument
            sxd.Load(AssociatedPath)
            Dim nodeNottype As XmlNode = sxd.DocumentElement
            If nodeNottype.Name <> "AssociatedIndividuals" Then
                Lanlevo_Sources_Functions.ASMessageBox("The main Associated Individuals settings file appears to be corrupt as there isn't an AssociatedIndividuals node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' A root without a Version attribute makes Attributes("Version") Nothing, which
                ' throws and is reported by the Catch below.
                nodeNottype.Attributes("Version").Value = Lanlevo_Sources_Functions.GetApplicationProductVersion
                sxd.Save(AssociatedPath)
            End If
            sxd = Nothing
        Catch ex As Exception
            Lanlevo_Sources_Functions.ASMessageBox("Error setting version of Associated Individuals settings file. Error: " & ex.Message & ". Settings File: '" & AssociatedPath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' AllSettings True replaces every template; False keeps modified ones. SingleSourceOnly with
    ''' SourceType limits the reload to one source type, and backupmodified keeps modified templates
    ''' under a "Copy of" title. Every record is then flagged Save and the whole list is written to
    ''' the user file.
    ''' </summary>
    Public Sub ResetSettings(AllSettings As Boolean, Optional ByVal SingleSourceOnly As Boolean = False, Optional ByVal SourceType As String = "", Optional ByVal backupmodified As Boolean = False)
        Dim Filepath As String = AppDomain.CurrentDomain.BaseDirectory & "Associated.xml"
        ' Loads from the default file beside the executable, not the user file, so the user's
        ' stored Version is left untouched.
        SaveorLoadAssociatedIndividualXML(False, Filepath, Not AllSettings, SingleSourceOnly, SourceType, backupmodified)
        ' Save all settings above from 'Associeted.xml' to the user's data in settings folder.
        For i As Integer = 0 To AITypes.Count - 1
            Dim svs As AIType = AITypes(i)
            svs.Save = True
            AITypes(i) = svs
        Next
        ' With every record flagged, the save pass rewrites each matched node and appends the
        ' rest.
        SaveorLoadAssociatedIndividualXML(True)
    End Sub

    Public Function ModifiedItemsCount() As Integer
        Dim ModCount As Integer = 0
        For Each AI As AIType In AITypes
            If AI.Modified Then
                ModCount += 1
            End If
        Next
        Return ModCount
    End Function
    Private Function GetVersionMainAssociatedIndividualsFile() As String
        ' Returns "0.0.0" in designer mode, for a path containing the development folder text, for
        ' a root with the wrong name and on any error, so those cases give no real version to
        ' compare.
        If LicenseManager.UsageMode <> LicenseUsageMode.Designtime Then
            Dim Version = "0.0.0"
            Dim XMLSettingsPath As String = AppDomain.CurrentDomain.BaseDirectory & "Associated.xml"
            If XMLSettingsPath.Contains("Visual Studio") Then
                Return Version
            Else
                If Not File.Exists(XMLSettingsPath) Then
                    Call Lanlevo_Sources_Functions.ASMessageBox("This installation of Ancestral Sources appears to be corrupt as the following file does not exist: " & XMLSettingsPath & ". Ancestral Sources will now close.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End
                End If
                Try
                    Dim sxd As New XmlDocument
                    sxd.Load(XMLSettingsPath)
                    Dim nodeNottype As XmlNode = sxd.DocumentElement
                    If nodeNottype.Name <> "AssociatedIndividuals" Then
                        Call Lanlevo_Sources_Functions.ASMessageBox("The main Associated Individuals settings file appears to be corrupt as there isn't an AssociatedIndividuals node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Version = nodeNottype.Attributes("Version").Value
                    End If
                    Return Version
                Catch ex As Exception
                    Call Lanlevo_Sources_Functions.ASMessageBox("Error checking version of main Associated Individuals settings file. Error: " & ex.Message & ". Settings File: '" & XMLSettingsPath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return "0.0.0"
                End Try
            End If
        End If
        Return "0.0.0"
    End Function

    ''' <summary>
    ''' Matching uses TitlePrevious, not Title, so a record renamed since the last save still finds
    ''' its old node. With no match it returns a new AIType whose Title and TitlePrevious are empty,
    ''' and callers test those as a not-found signal.
    ''' </summary>
    Private Function FindAssociatedIndividualType(ByVal NodeSourceType As String, ByVal NodeTitle As String) As AIType
        For Each ThisAI As AIType In AITypes
            If ThisAI.SourceType = NodeSourceType And ThisAI.TitlePrevious = NodeTitle Then Return ThisAI
        Next
        Return New AIType
    End Function
    Private Function GetAssociatedIndividualXMLFilePath() As String
        ' Builds the path from the "Settings Folder" option, so the result is never empty.
        Dim XMLSettingsPath As String = AncestralSourcesGlobals.Opt.GetStringValue("Settings Folder", "00") & "\Associated.xml"
        If Not File.Exists(XMLSettingsPath) Then
            Dim DefaultPath As String = AppDomain.CurrentDomain.BaseDirectory & "Associated.xml"
            Try
                ' Copies the default file only on first use; File.Copy does not overwrite, and a
                ' copy that already exists is never replaced here.
                File.Copy(DefaultPath, XMLSettingsPath)
            Catch ex As Exception
                Call ASMessageBox("Unable to copy the default Associated Individuals file (" & DefaultPath & ") into the settings folder (" & XMLSettingsPath & "). Ancestral Sources will now close.",
                    "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End
            End Try
        End If
        Return XMLSettingsPath
    End Function

    ''' <summary>
    ''' With SaveForce True the Modified element is written as "0" whatever the record holds. Child
    ''' elements are written in the order the loader reads them by name, though the loader accepts
    ''' any order.
    ''' </summary>
    Private Function GetNewAssociatedIndividualXMLSettingsNode(ByRef XMLDoc As XmlDocument, ThisAI As AIType, Optional ByVal SaveForce As Boolean = False) As XmlNode
        Dim SubNode1 As XmlElement = XMLDoc.CreateElement("Entry")
        Dim AttrType As XmlAttribute = XMLDoc.CreateAttribute("SourceType")
        AttrType.Value = ThisAI.SourceType
        SubNode1.Attributes.Append(AttrType)
        AttrType = XMLDoc.CreateAttribute("Title")
        AttrType.Value = ThisAI.Title
        SubNode1.Attributes.Append(AttrType)
        Dim SubNode2 As XmlElement = XMLDoc.CreateElement("Modified")
        If ThisAI.Modified And Not SaveForce Then
            SubNode2.InnerText = "1"
        Else
            SubNode2.InnerText = "0"
        End If
        SubNode1.AppendChild(SubNode2)

        SubNode2 = XMLDoc.CreateElement("InFileOption")
        SubNode2.InnerText = ThisAI.InFileOption.ToString
        SubNode1.AppendChild(SubNode2)

        SubNode2 = XMLDoc.CreateElement("InFileMethod")
        ' For these Int32-based enums GetHashCode returns the underlying value, so AIWitnessRole
        ' is written as "7" and CType reads it back in LoadAssociatedIndividualTemplateRecord.
        SubNode2.InnerText = ThisAI.InFileMethod.GetHashCode.ToString
        SubNode1.AppendChild(SubNode2)

        SubNode2 = XMLDoc.CreateElement("InFileDescription")
        SubNode2.InnerText = ThisAI.InFileDescription
        SubNode1.AppendChild(SubNode2)

        SubNode2 = XMLDoc.CreateElement("InFileDescription2")
        SubNode2.InnerText = ThisAI.InFileDescription2
        SubNode1.AppendChild(SubNode2)

        SubNode2 = XMLDoc.CreateElement("InFileNote")
        SubNode2.InnerText = ThisAI.InFileNote
        SubNode1.AppendChild(SubNode2)

        SubNode2 = XMLDoc.CreateElement("JustNameMethod")
        SubNode2.InnerText = ThisAI.JustNameMethod.GetHashCode.ToString
        SubNode1.AppendChild(SubNode2)

        SubNode2 = XMLDoc.CreateElement("JustNameDescription")
        SubNode2.InnerText = ThisAI.JustNameDescription
        SubNode1.AppendChild(SubNode2)

        SubNode2 = XMLDoc.CreateElement("JustNameNote")
        SubNode2.InnerText = ThisAI.JustNameNote
        SubNode1.AppendChild(SubNode2)

        Return SubNode1
    End Function

    ''' <summary>
    ''' Builds a new record from one Entry node and appends it to AITypes. Elements it does not
    ''' recognise are ignored, and missing elements leave the field defaults.
    ''' </summary>
    Private Sub LoadAssociatedIndividualTemplateRecord(ByVal NodeSourceType As String, ByVal NodeTitle As String, ByVal rootNode As XmlNode)
        Dim ThisAI As New AIType
        ThisAI.SourceType = NodeSourceType
        ThisAI.Title = NodeTitle
        ThisAI.TitlePrevious = NodeTitle
        ThisAI.Save = False
        Dim child As XmlNode
        For Each child In rootNode.ChildNodes
            Select Case child.Name
                Case "InFileOption"
                    If IsNumeric(child.InnerText) Then
                        ThisAI.InFileOption = CInt(child.InnerText)
                    Else
                        Call ASMessageBox("Error loading Associated Individuals. 'InFileOption' should be a number", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' A non-numeric value is reported and replaced with 2 so loading can go
                        ' on.
                        ThisAI.InFileOption = 2
                    End If
                Case "InFileMethod"
                    ' CType converts the numeric text to Integer and then to the enum; non-numeric
                    ' text throws, which ends the whole load in the caller's Catch.
                    ThisAI.InFileMethod = CType(child.InnerText, enumAssocMethod)
                Case "InFileDescription"
                    ThisAI.InFileDescription = child.InnerText
                Case "InFileDescription2"
                    ThisAI.InFileDescription2 = child.InnerText
                Case "InFileNote"
                    ThisAI.InFileNote = child.InnerText
                Case "JustNameMethod"
                    ThisAI.JustNameMethod = CType(child.InnerText, enumAssocMethod)
                Case "JustNameDescription"
                    ThisAI.JustNameDescription = child.InnerText
                Case "JustNameNote"
                    ThisAI.JustNameNote = child.InnerText
                Case "Modified"
                    If child.InnerText = "1" Then
                        ThisAI.Modified = True
                    Else
                        ThisAI.Modified = False
                    End If
            End Select
        Next
        ' Fixes error in 2.0.0 version with InFileDescription and Description2 when InFileMethod was "TwoWay"
        If LoadingUserFile And AssociatedIndividualsVersion = "2.0.0" And (ThisAI.InFileMethod = enumAssocMethod.AIAssocStruc Or ThisAI.InFileMethod = enumAssocMethod.AIAssocTwoWayStruc) Then
            Dim d As String = ThisAI.InFileDescription
            ThisAI.InFileDescription = ThisAI.InFileDescription2
            ThisAI.InFileDescription2 = d
        End If
        AITypes.Add(ThisAI)
    End Sub

    ''' <summary>
    ''' Save False loads Entry nodes into AITypes; Save True writes flagged records into the same
    ''' document and saves it. An empty ImportExportFilePath means the user file. The last four
    ''' options apply only to loading.
    ''' </summary>
    Public Sub SaveorLoadAssociatedIndividualXML(ByVal Save As Boolean, Optional ByVal ImportExportFilePath As String = "", Optional ByVal OnlyReplaceUnModifiedNodes As Boolean = False, Optional ByVal SingleSourceOnly As Boolean = False, Optional ByVal SourceType As String = "", Optional ByVal BackupModified As Boolean = False)
        Dim AssociatedPath As String = ImportExportFilePath
        If AssociatedPath = "" Then
            AssociatedPath = GetAssociatedIndividualXMLFilePath()
        End If
        If AssociatedPath <> "" Then
            Try
                Dim sxd As New XmlDocument
                sxd.Load(AssociatedPath)
                Dim nodeRoot As XmlNode = sxd.DocumentElement
                If nodeRoot.Name <> "AssociatedIndividuals" Then
                    Call Lanlevo_Sources_Functions.ASMessageBox("The Associated Individuals file appears to be corrupt as there isn't an 'AssociatedIndividuals' node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Exits with AITypes unchanged, since no entry has been processed yet.
                    Exit Sub
                End If
                If ImportExportFilePath = "" And Not Save Then
                    AssociatedIndividualsVersion = nodeRoot.Attributes("Version").Value
                End If
                ' Set before the loop so LoadAssociatedIndividualTemplateRecord knows whether the
                ' version fix applies.
                LoadingUserFile = (ImportExportFilePath = "")
                Dim NodeSourceType As String = ""
                Dim NodeTitle As String = ""
                Dim RecordCount As Long = 0
                ' ChildNodes.Count is read again each pass because removing a node during saving
                ' shortens the list.
                While RecordCount <= nodeRoot.ChildNodes.Count - 1
                    Dim childTitle As XmlNode = nodeRoot.ChildNodes(RecordCount)
                    If childTitle.Name <> "Entry" Then
                        Call ASMessageBox("The Associated Individuals file appears to be corrupt as the AssociatedIndividuals node contains a child node with name " & childTitle.Name, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Entries already processed stay loaded or changed; on a save the file is
                        ' not written.
                        Exit Sub

                    End If
                    NodeSourceType = childTitle.Attributes("SourceType").Value
                    NodeTitle = childTitle.Attributes("Title").Value
                    Dim ThisAI As AIType = FindAssociatedIndividualType(NodeSourceType, NodeTitle)
                    If Save Then
                        ' A node whose SourceType and title match no record was deleted in memory,
                        ' so it is removed from the file.
                        If ThisAI.TitlePrevious = "" Then
                            nodeRoot.RemoveChild(childTitle)
                            ' Keeps the loop index on the node that moved into the removed slot:
                            ' with nodes A, B, C and A removed at index 0, RecordCount goes to -1,
                            ' then back to 0, which is now B.
                            RecordCount -= 1
                        Else
                            If ThisAI.Save Then
                                Dim index As Integer = AITypes.IndexOf(ThisAI)
                                ' Replaces the node in place, which keeps file order; clearing
                                ' Save stops the append loop below from adding the record again.
                                nodeRoot.ReplaceChild(GetNewAssociatedIndividualXMLSettingsNode(sxd, ThisAI), childTitle)
                                ThisAI.Save = False
                                ThisAI.TitlePrevious = ThisAI.Title
                                AITypes(index) = ThisAI
                            End If
                        End If
                    Else
                        ' With SingleSourceOnly, Entry nodes of other source types are skipped
                        ' entirely.
                        If Not SingleSourceOnly Or (SingleSourceOnly And NodeSourceType = SourceType) Then
                            ' Loads the node if no record matches, or if one matches and either
                            ' all nodes are being replaced or the record is unmodified, or if it
                            ' is modified and backups are requested; a modified record during an
                            ' unmodified-only reset is kept as it is.
                            If ThisAI.Title = "" Or (ThisAI.Title <> "" AndAlso (Not OnlyReplaceUnModifiedNodes Or (OnlyReplaceUnModifiedNodes And Not ThisAI.Modified))) Or (ThisAI.Modified And BackupModified) Then
                                If ThisAI.Title <> "" Then
                                    If BackupModified And ThisAI.Modified Then
                                        ' The modified record stays in the list under a new Title
                                        ' but its old TitlePrevious, and the fresh copy from the
                                        ' file is added beside it.
                                        ThisAI.Title = "Copy of " & ThisAI.Title
                                    Else
                                        ' The old record is removed and the reloaded one is
                                        ' appended, so replaced templates move to the end of
                                        ' AITypes.
                                        AITypes.Remove(ThisAI)
                                    End If
                                End If
                                Call LoadAssociatedIndividualTemplateRecord(NodeSourceType, NodeTitle, childTitle)
                            End If
                        End If
                    End If

                    RecordCount += 1
                End While

                If Save Then
                    ' Anything still flagged Save had no node in the file, such as new templates,
                    ' and is appended as a new Entry.
                    For i As Integer = 0 To AITypes.Count - 1
                        Dim ThisAI As AIType = AITypes(i)
                        If ThisAI.Save Then
                            nodeRoot.AppendChild(GetNewAssociatedIndividualXMLSettingsNode(sxd, ThisAI))
                            ThisAI.Save = False
                            ThisAI.TitlePrevious = ThisAI.Title
                            AITypes(i) = ThisAI
                        End If
                    Next
                    ' The file is written only after every node is handled, so an exception
                    ' earlier leaves the file on disk unchanged.
                    sxd.Save(AssociatedPath)
                End If
                sxd = Nothing
            Catch ex As Exception
                If Save Then
                    Call ASMessageBox("Error: Saving Associated Individuals. Changes were not saved. Error: " & ex.Message & ". Settings File: '" & AssociatedPath,
                                       "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Call ASMessageBox("Error: Loading Associated Individuals. Error: " & ex.Message & ". Settings File: '" & AssociatedPath,
                                       "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End Try
        End If
    End Sub
End Class
