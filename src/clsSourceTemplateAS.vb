' Holds one source template entry: its labels (collection, category, subcategory, name), a link to
' a template record through FHTemplateID, and a list of field definitions keyed by code. Each
' field gives its display text by priority: edited data first, then the retained value, then auto
' text parsed from its Value. GetXMLNode writes the entry and its fields to XML, and
' AutoSourceSTemplate turns a numbered field reference plus a keyword into text.
' SaveSourceTemplateToSource and SaveSourceTemplateToCitation copy display data into GEDCOM nodes
' under a source or a citation. The Save, Modified and Deleted flags decide how GetXMLNode marks
' the entry, and both save methods can set Save.
Imports System.Xml

Public Class clsSourceTemplateAS
    Public Name As String
    Public Collection As String
    Public SourceType As String
    Public Category As String
    Public SubCategory As String
    ''' <summary>
    ''' Starts empty and is filled by the caller. Every lookup below scans it in order and takes the
    ''' first matching Code, so a later field with a duplicate code is never reached.
    ''' </summary>
    Public Fields As New List(Of clsFieldDefinitionAS)
    Public LinkChecked As Boolean
    ''' <summary>
    ''' -1 means no template record is linked, and ToString then appends " [Not Loaded]".
    ''' LinkToFHTemplate sets it.
    ''' </summary>
    Public FHTemplateID As Long = -1
    ''' <summary>
    ''' Save or Modified makes GetXMLNode write Modified as "1". Deleted makes GetXMLNode write a
    ''' Deleted element in place of the field list.
    ''' </summary>
    Public Save As Boolean = False
    Public Modified As Boolean = False
    ''' <summary>
    ''' Cleared by ResetActualData together with every field's edited data.
    ''' </summary>
    Public DataSaved As Boolean = False
    Public Deleted As Boolean = False
    Public System As Boolean = False

    Public Sub New(_System As Boolean, _Name As String, _Collection As String, _SourceType As String, _Category As String, _SubCategory As String)
        System = False
        Name = _Name
        Collection = _Collection
        SourceType = _SourceType
        Category = _Category
        SubCategory = _SubCategory
        System = _System
    End Sub

    Public Overrides Function ToString() As String
        ' Empty category or subcategory parts are dropped. For example, Collection "A", Category
        ' "", SubCategory "S", Name "N" and FHTemplateID -1 give "A: S: N [Not Loaded]".
        ToString = Collection & ":" & IIf(Category <> "", " " & Category & ":", "") & IIf(SubCategory <> "", " " & SubCategory & ":", "") & " " & Name & IIf(FHTemplateID < 0, " [Not Loaded]", "")
    End Function

    ''' <summary>
    ''' Flags the entry rather than removing it, so GetXMLNode still writes it, marked modified and
    ''' holding only a Deleted element.
    ''' </summary>
    Public Sub Delete()
        Modified = True
        Deleted = True
        Save = True
    End Sub

    Public Function GetTemplateDetails() As String
        Return "Collection: " & Collection & vbNewLine & "Category: " & Category & vbNewLine & "Subcategory: " &
               SubCategory & vbNewLine & "Name: " & Name
    End Function

    ''' <summary>
    ''' LinkChecked is set even when ID is -1, so it records that a link was tried, not that one was
    ''' found.
    ''' </summary>
    Public Sub LinkToFHTemplate(ID As Long)
        LinkChecked = True
        FHTemplateID = ID
    End Sub

    ''' <summary>
    ''' An unmatched code returns "" here and in GetRetainedValue, and Nothing from GetField.
    ''' </summary>
    Public Function GetValue(Code As String) As String
        For Each Field In Fields
            If Field.Code = Code Then Return Field.Value
        Next
        Return ""
    End Function

    Public Function GetField(Code As String) As clsFieldDefinitionAS
        For Each Field In Fields
            If Field.Code = Code Then Return Field
        Next
        Return Nothing
    End Function

    Public Function GetRetainValue(Code As String) As Boolean
        For Each Field In Fields
            If Field.Code = Code Then Return Field.RetainValue
        Next
        ' The Boolean function returns Nothing, which converts to False, so "no such field" and
        ' "do not retain" look the same to callers.
        Return Nothing
    End Function

    Public Function GetRetainedValue(Code As String) As String
        For Each Field In Fields
            If Field.Code = Code Then Return Field.RetainedValue
        Next
        Return ""
    End Function

    ''' <summary>
    ''' After this, every field's GetDisplayData falls back to its retained value or its auto text.
    ''' </summary>
    Public Sub ResetActualData()
        For Each Field In Fields
            Field.ActualData = ""
            Field.Edited = False
        Next
        DataSaved = False
    End Sub

    ''' <summary>
    ''' One field of an entry. After construction, one of Value and RetainedValue is always "". A
    ''' non-empty Value is auto text parsed on display, and RetainedValue is shown only while
    ''' RetainValue is True.
    ''' </summary>
    Public Class clsFieldDefinitionAS
        Public Code As String
        Public Value As String
        Public ActualData As String = ""
        Public Edited As Boolean = False
        ''' <summary>
        ''' Defaults to True and stays True when the constructor gets an empty _RetainValue.
        ''' </summary>
        Public RetainValue As Boolean = True
        Public RetainedValue As String = ""
        Public Sub New(_Code As String, _Value As String, _RetainValue As String)
            Code = _Code
            ' The Repository code keeps only a trimmed numeric value. For example, " 12 " becomes
            ' "12" and "Main" becomes "".
            If Code = "Repository" Then
                _Value = _Value.Trim
                If _Value.Length > 0 And Not IsNumeric(_Value) Then
                    _Value = ""
                End If
            End If

            ' An empty flag means a plain value, right-trimmed into Value. Otherwise the text goes
            ' untrimmed into RetainedValue, and only the flag "1" sets RetainValue to True. For
            ' example, the flag "0" gives False.
            If _RetainValue = "" Then
                Value = RTrim(_Value)
                RetainedValue = ""
            Else
                Value = ""
                RetainedValue = _Value
                If _RetainValue = "1" Then
                    RetainValue = True
                Else
                    RetainValue = False
                End If
            End If
        End Sub

        ''' <summary>
        ''' Trace: when Edited is True, the result is ActualData even if it is "". When Value is ""
        ''' and RetainValue is False, the result is "". When Value is non-blank, the result is the
        ''' parsed auto text, whatever the retained value is.
        ''' </summary>
        Public Function GetDisplayData() As String
            Dim ReturnData As String
            If Edited Then
                ReturnData = ActualData
            Else
                If Value = "" Then
                    If RetainValue = True Then
                        ReturnData = RetainedValue
                    Else
                        ReturnData = ""
                    End If
                Else
                    ReturnData = GetAutoValue()
                End If
            End If
            Return ReturnData
        End Function

        Public Function GetAutoValue() As String
            ' Blank or whitespace-only Value returns "" without calling the parser.
            If Value.Trim <> "" Then
                Dim AutoTextError As clsAutoText.clsAutoTextError = Nothing
                Dim ProbateEventCount As Integer = 0
                ' The probate individual count is passed only for the two entry types "08" and
                ' "07", and only when conProbateMI holds individuals. Otherwise it is 0.
                If (CurrentEntryType = "08" Or CurrentEntryType = "07") AndAlso frmMain.conProbateMI.Individuals.Count > 0 Then
                    ProbateEventCount = frmMain.conProbateMI.Individuals.Count
                End If
                ' AutoTextError receives any parse error but is not read here; only the parsed
                ' text is returned.
                GetAutoValue = AutoTextFunctions.ParseTextString(CurrentEntryType, Value, AutoTextError, False, -1,
                                                                 False, True, InSourceConvertForm, ProbateEventCount,
                                                                 SourceTemplateFormCallingForm)
            Else
                GetAutoValue = ""
            End If
        End Function
    End Class


    Public Sub ClearFields()
        Fields.Clear()
    End Sub

    ''' <summary>
    ''' Builds an Entry element with five label attributes and a Modified child. After these comes
    ''' either a Deleted child or one ASField per field, in list order.
    ''' </summary>
    Public Function GetXMLNode(ByRef XMLDoc As XmlDocument) As XmlNode
        Dim EntryNode As XmlNode
        Dim XMLAttribute As XmlAttribute
        Dim XMLElement As XmlElement

        EntryNode = XMLDoc.CreateElement("Entry")
        XMLAttribute = XMLDoc.CreateAttribute("SourceType")
        XMLAttribute.Value = SourceType
        EntryNode.Attributes.Append(XMLAttribute)
        XMLAttribute = XMLDoc.CreateAttribute("Collection")
        XMLAttribute.Value = Collection
        EntryNode.Attributes.Append(XMLAttribute)
        XMLAttribute = XMLDoc.CreateAttribute("Name")
        XMLAttribute.Value = Name
        EntryNode.Attributes.Append(XMLAttribute)
        XMLAttribute = XMLDoc.CreateAttribute("Category")
        XMLAttribute.Value = Category
        EntryNode.Attributes.Append(XMLAttribute)
        XMLAttribute = XMLDoc.CreateAttribute("SubCategory")
        XMLAttribute.Value = SubCategory
        EntryNode.Attributes.Append(XMLAttribute)

        XMLElement = XMLDoc.CreateElement("Modified")
        ' An entry whose Save flag was set by either SaveSourceTemplateTo method is written as
        ' modified even if Modified is False.
        If Modified Or Save Then
            XMLElement.InnerText = "1"
        Else
            XMLElement.InnerText = "0"
        End If
        EntryNode.AppendChild(XMLElement)

        If Deleted Then
            XMLElement = XMLDoc.CreateElement("Deleted")
            XMLElement.InnerText = "1"
            EntryNode.AppendChild(XMLElement)
        Else
            For Each Field In Fields
                XMLElement = XMLDoc.CreateElement("ASField")
                XMLElement.Attributes.Append(XMLDoc.CreateAttribute("Code")).Value = Field.Code
                ' An empty Value writes a RetainValue attribute of "1" or "0", with RetainedValue
                ' as text. Otherwise Value is the text and there is no attribute. The two forms
                ' match the constructor's two branches, where a non-empty retain flag sends the
                ' text to RetainedValue.
                If Field.Value = "" Then
                    XMLAttribute = XMLDoc.CreateAttribute("RetainValue")
                    If Field.RetainValue = True Then
                        XMLAttribute.Value = "1"
                    Else
                        XMLAttribute.Value = "0"
                    End If
                    XMLElement.Attributes.Append(XMLAttribute)
                    XMLElement.InnerText = Field.RetainedValue
                Else
                    XMLElement.InnerText = Field.Value
                End If
                EntryNode.AppendChild(XMLElement)
            Next
        End If

        GetXMLNode = EntryNode
    End Function

    Public Function ContainsRepository() As Boolean
        ' This and HasCitationFields read the fields of the template record fetched for
        ' FHTemplateID, not this entry's Fields list, so the answer depends on the link.
        Dim SourceTemplate As clsSourceTemplate = GL.GetSourceTemplateRecord(FHTemplateID, False, Nothing)
        For Each Field In SourceTemplate.fields
            If Field.Type = clsSourceTemplate.stFieldType.RP Then Return True
        Next
        Return False
    End Function

    Public Function HasCitationFields() As Boolean
        Dim SourceTemplate As clsSourceTemplate = GL.GetSourceTemplateRecord(FHTemplateID, False, Nothing)
        For Each Field In SourceTemplate.fields
            If Field.Citation Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' FieldValue is a 1-based position in the template record's field list, and KeyWordValue2 is a
    ''' format keyword. The result stays "" unless FieldValue is 1 to 3 characters and passes
    ''' IsDigits, and when the position is past the end of the list. Escape is written only for UL
    ''' link output; otherwise the caller's value stays as it was.
    ''' </summary>
    Public Function AutoSourceSTemplate(FieldValue As String, KeyWordValue2 As String, RTF As Boolean,
                                        ByRef Escape As Boolean) As String
        AutoSourceSTemplate = ""
        If Lanlevo_Sources_Functions.IsDigits(FieldValue) And FieldValue.Length > 0 And FieldValue.Length < 4 Then
            Dim FNo As Integer = CInt(FieldValue)
            Dim I As Integer = 0
            Dim SourceTemplate As clsSourceTemplate = GL.GetSourceTemplateRecord(FHTemplateID, False, Nothing)
            For Each Field In SourceTemplate.fields
                I += 1
                ' Counting starts at 1, so FieldValue "3" picks the third field of the record.
                ' Exit For stops the scan after that field is handled.
                If I = FNo Then
                    If Field.Type = clsSourceTemplate.stFieldType.RP Then
                        ' RP fields give RepositoryToAdd's display name only when its RepositoryID
                        ' is above -1, and "" otherwise.
                        If RepositoryToAdd.RepositoryID > -1L Then
                            AutoSourceSTemplate = RepositoryToAdd.DisplayRepositoryName
                        End If
                    Else
                        If Field.Type = clsSourceTemplate.stFieldType.NM Then
                            Dim SourceTemplateField As clsFieldDefinitionAS = GetField(Field.Code)
                            If SourceTemplateField IsNot Nothing Then
                                ' NM fields start from the GEDCOM-formatted display data of the
                                ' matching entry field. If no entry field has the code, the result
                                ' stays "".
                                AutoSourceSTemplate = Lanlevo_Sources_Functions.FormatAsGedcomName(
                                    SourceTemplateField.GetDisplayData())
                                ' The keyword splits at the first dot. "SN_GN.CAPS" gives the name
                                ' part "SN_GN" with options "CAPS", "GN" gives no options, and ""
                                ' or ".CAPS" falls to FULL.
                                Dim DotPos As Integer = KeyWordValue2.IndexOf(".")
                                Dim KeyWordValue3 As String = KeyWordValue2
                                Dim NameOptions As String = ""
                                If DotPos > -1 Then
                                    KeyWordValue3 = KeyWordValue2.Substring(0, DotPos)
                                    NameOptions = KeyWordValue2.Substring(DotPos + 1)
                                End If
                                If KeyWordValue3 = "" Then KeyWordValue3 = "FULL"

                                ' An unlisted keyword, or an option that its case does not accept,
                                ' leaves the GEDCOM-formatted name unchanged. The caps flag is
                                ' passed as NameOptions = "CAPS".
                                Select Case KeyWordValue3
                                    Case "SN_GN"
                                        If NameOptions = "" Or NameOptions = "CAPS" Then
                                            AutoSourceSTemplate = GL.NameSurnameForenames(-1, NameOptions = "CAPS", False,
                                                AutoSourceSTemplate)
                                        End If
                                    Case "FULL"
                                        If NameOptions = "" Or NameOptions = "CAPS" Then
                                            AutoSourceSTemplate = GL.NameForenamesSurname(-1, NameOptions = "CAPS",
                                                AutoSourceSTemplate)
                                        End If
                                    ' SN_ORIGINAL is handled exactly like SN.
                                    Case "SN", "SN_ORIGINAL"
                                        If NameOptions = "" Or NameOptions = "CAPS" Then
                                            AutoSourceSTemplate = GL.NameSurname(-1, NameOptions = "CAPS",
                                                AutoSourceSTemplate)
                                        End If
                                    Case "GN"
                                        If NameOptions = "" Or NameOptions = "CAPS" Then
                                            AutoSourceSTemplate = GL.NameForenames(-1, NameOptions = "CAPS", False, False,
                                                AutoSourceSTemplate)
                                        End If
                                    Case "GN_INIT"
                                        If NameOptions = "" Or NameOptions = "CAPS" Or NameOptions = "PERIODS" Or
                                           NameOptions = "CAPSPERIODS" Then
                                            ' Initials are taken from the GEDCOM name first. The
                                            ' forenames then get a space and the initials only
                                            ' when the initials are non-empty. The PERIODS options
                                            ' set the periods flag, and CAPS or CAPSPERIODS set
                                            ' the caps flag.
                                            Dim Init As String = GL.NameInitials(-1, NameOptions = "PERIODS" Or NameOptions = "CAPSPERIODS", True, AutoSourceSTemplate)
                                            AutoSourceSTemplate = GL.NameForenames(-1, NameOptions = "CAPS" Or NameOptions = "CAPSPERIODS", True, False, AutoSourceSTemplate) & IIf(Init = "", "", " " & Init)
                                        End If
                                    Case "INIT"
                                        If NameOptions = "" Or NameOptions = "PERIODS" Then
                                            AutoSourceSTemplate = GL.NameInitials(-1, NameOptions = "PERIODS", False,
                                                AutoSourceSTemplate)
                                        End If
                                End Select
                            End If
                        Else
                            ' Other types start from the display data, or "" when no entry field
                            ' has the code. The type then picks any reshaping.
                            Dim SourceTemplateField As clsFieldDefinitionAS = GetField(Field.Code)
                            If SourceTemplateField IsNot Nothing Then _
                                AutoSourceSTemplate = SourceTemplateField.GetDisplayData
                            If Field.Type = clsSourceTemplate.stFieldType.DT Then
                                ' The whole KeyWordValue2, including any dot part, is passed to
                                ' ParseDateTag.
                                AutoSourceSTemplate = AutoTextFunctions.ParseDateTag(AutoSourceSTemplate,
                                    KeyWordValue2)
                            ElseIf Field.Type = clsSourceTemplate.stFieldType.PL Or Field.Type = clsSourceTemplate.stFieldType.AD Then
                                ' For PL or AD, only "SHORT" and "MEDIUM" change the text. Any
                                ' other keyword keeps the full value.
                                If KeyWordValue2 = "SHORT" Then
                                    AutoSourceSTemplate = Lanlevo_Sources_Functions.GetShortPlaceAddress(
                                        AutoSourceSTemplate)
                                ElseIf KeyWordValue2 = "MEDIUM" Then
                                    AutoSourceSTemplate = Lanlevo_Sources_Functions.GetMediumPlaceAddress(
                                        AutoSourceSTemplate)
                                End If
                            ElseIf Field.Type = clsSourceTemplate.stFieldType.UL And RTF And
                                   AutoSourceSTemplate.Trim.Length > 4 Then
                                ' Only in RTF output, and only when the trimmed text is longer
                                ' than 4 characters, is it wrapped as a quoted web tag. Escape is
                                ' set to False for the caller.
                                AutoSourceSTemplate = "<web=" & Chr(34) & AutoSourceSTemplate.Trim & Chr(34) & ">"
                                Escape = False
                            End If
                        End If
                    End If
                    Exit For
                End If
            Next
        End If
    End Function

    Public Sub SaveSourceTemplateToSource(GL As clsGEDCOMTree, SourceID As Long)
        Dim SourceTemplate As clsSourceTemplate = GL.GetSourceTemplateRecord(FHTemplateID, False, Nothing)
        Dim SourceNode As clsGEDCOMNode = GL.FindNodeByID(SourceID, clsGEDCOMNode.TopLevelNodeTypes.gcSource)
        Dim NewNode As clsGEDCOMNode = GL.AddNewNodeBelow(SourceNode, "_SRCT", "@T" & FHTemplateID.ToString & "@", False)
        ' Each _FIELD is added after the node made before it, starting from the _SRCT node, so
        ' written fields follow the template record's order.
        For Each Field In SourceTemplate.fields
            If Not Field.Citation Then
                If Field.Type = clsSourceTemplate.stFieldType.RP Then
                    If RepositoryToAdd.RepositoryID > -1L Then
                        ' The _FIELD value is the type name, a dash and the upper-cased code. For
                        ' example, type DT with code "Date" gives "DT-DATE". The RP child points
                        ' to "@R<RepositoryID>@".
                        NewNode = GL.AddNewNodeAfter(NewNode, "_FIELD", Field.Type.ToString & "-" & Field.Code.ToUpper)
                        GL.AddNewNodeBelow(NewNode, Field.GetFullFieldTypeCode(),
                                           "@R" & RepositoryToAdd.RepositoryID & "@", False)
                    End If
                Else
                    Dim SourceTemplateField = GetField(Field.Code)
                    If SourceTemplateField IsNot Nothing Then
                        ' Any field with an empty Value sets Save, even when nothing is written
                        ' for it, so the next GetXMLNode marks the entry modified.
                        If SourceTemplateField.Value = "" Then Save = True
                        ' A field with empty display data gets no _FIELD node at all.
                        If SourceTemplateField.GetDisplayData <> "" Then
                            NewNode = GL.AddNewNodeAfter(NewNode, "_FIELD", Field.Type.ToString & "-" & Field.Code.ToUpper)
                            If Field.Type = clsSourceTemplate.stFieldType.NM Then
                                GL.AddNewNodeBelow(NewNode, Field.GetFullFieldTypeCode(),
                                                   Lanlevo_Sources_Functions.FormatAsGedcomName(
                                                       SourceTemplateField.GetDisplayData), False)
                            ElseIf Field.Type = clsSourceTemplate.stFieldType.DT Then
                                Dim Dt = SourceTemplateField.GetDisplayData
                                ' A date becomes standard GEDCOM form only when the Try check
                                ' accepts it. Otherwise the display text is written as it is.
                                If TryNormaliseToStandardGEDCOMDate(Dt, False) Then Dt = NormaliseToStandardGEDCOMDate(Dt)
                                GL.AddNewNodeBelow(NewNode, Field.GetFullFieldTypeCode(), Dt, False)
                            Else
                                GL.AddNewNodeBelow(NewNode, Field.GetFullFieldTypeCode(),
                                                   SourceTemplateField.GetDisplayData, False)
                            End If
                        End If
                    End If
                End If
            End If
        Next
        GL.AddChangeDateTimeBelow(SourceNode)
    End Sub

    ''' <summary>
    ''' Works like SaveSourceTemplateToSource, but for citation fields only. Each _FIELD goes
    ''' directly below CitationNode, the code keeps its case (for example "DT-Date"), and no change
    ''' date is added.
    ''' </summary>
    Public Sub SaveSourceTemplateToCitation(ByRef CitationNode As clsGEDCOMNode)
        Dim CTemplate As clsSourceTemplate = GL.GetSourceTemplateRecord(FHTemplateID, False, Nothing)
        For Each Field In CTemplate.fields
            If Field.Citation Then
                If Field.Type = clsSourceTemplate.stFieldType.RP Then
                    If RepositoryToAdd.RepositoryID > -1L Then
                        Dim NewNode As clsGEDCOMNode = GL.AddNewNodeBelow(CitationNode, "_FIELD",
                                                                          Field.Type.ToString & "-" & Field.Code, False)
                        GL.AddNewNodeBelow(NewNode, Field.GetFullFieldTypeCode(),
                                           "@R" & RepositoryToAdd.RepositoryID & "@", False)
                    End If
                Else
                    Dim CTField As clsFieldDefinitionAS = GetField(Field.Code)
                    If CTField IsNot Nothing Then
                        If CTField.Value = "" Then Save = True
                        If CTField.GetDisplayData <> "" Then
                            Dim NewNode As clsGEDCOMNode = GL.AddNewNodeBelow(CitationNode, "_FIELD",
                                                                              Field.Type.ToString & "-" & Field.Code, False)
                            If Field.Type = clsSourceTemplate.stFieldType.NM Then
                                GL.AddNewNodeBelow(NewNode, Field.GetFullFieldTypeCode(),
                                                   Lanlevo_Sources_Functions.FormatAsGedcomName(
                                                       CTField.GetDisplayData), False)
                            ElseIf Field.Type = clsSourceTemplate.stFieldType.DT Then
                                Dim Dt = CTField.GetDisplayData
                                If TryNormaliseToStandardGEDCOMDate(Dt, False) Then Dt = NormaliseToStandardGEDCOMDate(Dt)
                                GL.AddNewNodeBelow(NewNode, Field.GetFullFieldTypeCode(), Dt, False)
                            Else
                                GL.AddNewNodeBelow(NewNode, Field.GetFullFieldTypeCode(), CTField.GetDisplayData, False)
                            End If
                        End If
                    End If
                End If
            End If
        Next
    End Sub

End Class
