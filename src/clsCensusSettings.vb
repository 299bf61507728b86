' Keeps a list of census templates in memory and keeps it in step with XML files whose root is
' Settings, with a CensusSettings child that holds one Entry per template. Each Entry is keyed by
' record type, country and year. Construction loads the user's settings file. When IsLaterVersion
' ranks the stored Version attribute below both the application and the installed Settings.xml,
' the constructor either renames an old file aside or merges in the installed templates, and then
' stamps the current version. SaveorLoadCensusXML is the one read and write path, and
' GetNewCensusXMLSettingsNode, LoadCensusRecord and LoadCensusColumn form the matching write and
' read halves of one Entry format. The lookup helpers only query items.
Imports System.ComponentModel
Imports System.Xml

Public Class clsCensusSettings
  ''' <summary>
  ''' The working set of templates. SaveorLoadCensusXML matches file entries against it through
  ''' FindCensus, so when two items share a record type, country and year, only the first is ever
  ''' matched.
  ''' </summary>
  Public items As New List(Of clsCensus)
  ''' <summary>
  ''' Filled only by a plain load of the user's settings file, with no import path and Save False.
  ''' It stays empty until then and is the version that the constructor compares.
  ''' </summary>
  Public CensusSettingsVersion As String = ""
  ''' <summary>
  ''' When True, a save rewrites every entry that matches an item, whether or not its Save flag is
  ''' set, and writes each Modified element as 0.
  ''' </summary>
  Private SaveForce As Boolean = False

#Region "Main form"
  ''' <summary>
  ''' With CreateFromXML False the list starts empty and no file is touched. SetCurrentVersion runs
  ''' whenever the first version test passes, even when the installed file is not newer, so the same
  ''' comparison does not trigger again on the next start.
  ''' </summary>
  Public Sub New(Optional CreateFromXML As Boolean = True)
    ' Setting this True forces both upgrade branches to run regardless of the version comparison.
    Dim debugging As Boolean = False

    If debugging Then MessageBox.Show("Debug on")

    If CreateFromXML Then

      SaveorLoadCensusXML(False)

      If IsLaterVersion(GetApplicationProductVersion(), CensusSettingsVersion) Or debugging Then

        If IsLaterVersion(GetVersionMainSettingsFile(), CensusSettingsVersion) Or debugging Then

          ' Starts as Yes, so when no template is flagged Modified the reset replaces everything
          ' without asking the user.
          Dim dr As Windows.Forms.DialogResult = DialogResult.Yes

          ' Only the major version, before the first dot, is tested. For versions below 7, or exactly
          ' 7.0.0, the whole file is set aside rather than merged.
          If IsNumeric(CensusSettingsVersion.Split("."c)(0)) AndAlso (CInt(CensusSettingsVersion.Split("."c)(0)) < 7 Or CensusSettingsVersion = "7.0.0") Then
            ' With stored version 6.2.1 the tag is "Previous Settings v6.2.1". If that file exists
            ' it becomes "Previous Settings v6.2.1_copy", then "..._copy_copy", until the name is
            ' free.
            Dim tag As String = "Previous Settings v" & CensusSettingsVersion
            Try
              Dim currentsettingsfilepath = Opt.GetSettingsXMLFilePath()
              Dim parent = IO.Path.GetDirectoryName(currentsettingsfilepath)
              While IO.File.Exists(parent & "\" & tag & ".xml")
                tag &= "_copy"
              End While
              IO.File.Move(currentsettingsfilepath, parent & "\" & tag & ".xml")
              ' Cleared so that no template from the renamed file survives into the reset that
              ' follows.
              items.Clear()
              dr = ASMessageBox("There are updated census templates with this version of Ancestral Sources. " & vbNewLine & _
                   "Your existing census template settings file has been renamed to '" & tag & ".xml'" & vbNewLine & _
                   "If there were any templates in that file that you had modified then you may wish to reimport them later using the Import feature of the Census Templates screen.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
              ResetSettings(True)
            Catch ex As Exception
              ' The End after this message stops the whole process, so a failed rename never
              ' reaches ResetSettings or SetCurrentVersion.
              ASMessageBox("There was an error when trying to rename your census settings file to " & tag & ".xml" & vbNewLine & ex.Message, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
              End
            End Try
          Else
            ' The question is asked only when at least one template is flagged Modified, and the
            ' default button is No so that a hasty Enter keeps the user's edits.
            If ModifiedItemsCount() > 0 Then
              dr = ASMessageBox("There are updated census templates with this version of Ancestral Sources. " &
                 "Choose 'Yes' to replace all your current templates including those you have modified. " &
                 "Choose 'No' if you wish to preserve the templates you have modified." & vbNewLine & vbNewLine &
                 "If you choose 'No' then you can load them in at any time by choosing the Reset option on the Census Templates screen.", "Ancestral Sources", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, Nothing)
            End If
            ' Yes replaces every template found in the installed file. No replaces only unmodified
            ' ones. Both still add templates that are new in the installed file.
            If dr = Windows.Forms.DialogResult.Yes Then
              ResetSettings(True)
            Else
              ResetSettings(False)
            End If
          End If
        End If
        SetCurrentVersion()
      End If
    End If

  End Sub

  ''' <summary>
  ''' Counts the templates whose Modified flag is set. For example, three templates with one edited
  ''' give 1. Only whether the result is above zero is used.
  ''' </summary>
  Private Function ModifiedItemsCount() As Integer
    ModifiedItemsCount = 0
    For Each _Census As clsCensus In items
      If _Census.Modified Then ModifiedItemsCount += 1
    Next
  End Function

  ''' <summary>
  ''' Writes the application product version into the Version attribute on the root of the user's
  ''' settings file. An empty path, or a root that is not Settings, only shows a message and leaves
  ''' the file unchanged. A missing Version attribute raises an error, which is caught and reported.
  ''' </summary>
  Private Sub SetCurrentVersion()
    Dim SettingsFilePath As String = Opt.GetSettingsXMLFilePath
    If SettingsFilePath = "" Then
      ASMessageBox("Error updating version of Settings File", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
      Exit Sub
    End If

    Try
      Dim doc As New XmlDocument
      doc.Load(SettingsFilePath)
      Dim rootnode As XmlNode = doc.DocumentElement

      If rootnode.Name <> "Settings" Then
        ASMessageBox("The settings file appears to be corrupt as there isn't a Settings node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
      Else
        ' Only the root attribute changes; the rest of the document is saved exactly as it was
        ' loaded.
        rootnode.Attributes("Version").Value = GetApplicationProductVersion()
        doc.Save(SettingsFilePath)
      End If
      doc = Nothing
    Catch ex As Exception
      ASMessageBox("Error setting version of settings file. Error: " & ex.Message & ". Settings File: '" & SettingsFilePath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Reads the Version attribute of the Settings.xml installed beside the executable. It returns
  ''' "0.0.0" in the designer, when the root is wrong, or on any load error, so the caller's
  ''' comparison then treats the installed file as the oldest. A missing file ends the process.
  ''' </summary>
  Private Function GetVersionMainSettingsFile() As String
    Dim retval As Object = "0.0.0"
    ' In the designer no files are read and no message boxes are shown; retval is returned as
    ' "0.0.0".
    If LicenseManager.UsageMode <> LicenseUsageMode.Designtime Then
      Dim SettingsFilePath As String = AppDomain.CurrentDomain.BaseDirectory & "Settings.xml"

      If Not IO.File.Exists(SettingsFilePath) Then
        ASMessageBox("This installation of Ancestral Sources appears to be corrupt as the following file does not exist: " & SettingsFilePath & ". Ancestral Sources will now close.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
        End
      End If
      Try
        Dim doc As New XmlDocument
        doc.Load(SettingsFilePath)
        Dim rootnode As XmlNode = doc.DocumentElement

        If rootnode.Name <> "Settings" Then
          ASMessageBox("The main settings file appears to be corrupt as there isn't a Settings node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        Else
          retval = rootnode.Attributes("Version").Value
        End If
        GetVersionMainSettingsFile = retval
      Catch ex As Exception
        ASMessageBox("Error checking version of main settings file. Error: " & ex.Message & ". Settings File: '" & SettingsFilePath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        GetVersionMainSettingsFile = "0.0.0"
      End Try
    Else
      GetVersionMainSettingsFile = retval
    End If

  End Function

  ''' <summary>
  ''' Matches on year alone with an exact string comparison. It returns the first template of that
  ''' year whatever its country or record type, or Nothing.
  ''' </summary>
  Public Function FindCensusYear(SearchYear As String) As clsCensus
    FindCensusYear = items.Find(Function(p) p.Year = SearchYear)
  End Function

  ''' <summary>
  ''' Record type and country are compared case-insensitively on both sides, and year is compared
  ''' exactly. This is the key that SaveorLoadCensusXML uses to pair file entries with items.
  ''' </summary>
  Public Function FindCensus(SearchRecordType As String, SearchCountry As String, SearchYear As String) As clsCensus
    SearchCountry = SearchCountry.ToLower
    SearchRecordType = SearchRecordType.ToLower
    FindCensus = items.Find(Function(p) p.RecordType.ToLower = SearchRecordType And p.Country.ToLower = SearchCountry And p.Year = SearchYear)
  End Function

  ''' <summary>
  ''' The date must match after trimming, ignoring case, and the place only has to contain the
  ''' country as a substring. With templates for "England" and "Wales" on the same date, "Cardiff,
  ''' Wales" returns the Wales one. If two templates match, the result is Nothing rather than a
  ''' guess.
  ''' </summary>
  Public Function FindCensusByPlaceAndDate(SearchPlace As String, SearchDate As String) As clsCensus
    FindCensusByPlaceAndDate = Nothing
    For Each Census As clsCensus In items
      If Census.CensusDate.ToLower.Trim = SearchDate.ToLower.Trim And SearchPlace.ToLower.Contains(Census.Country.ToLower) Then
        ' A second match means the place is ambiguous, so the result is cleared and the search
        ' stops.
        If FindCensusByPlaceAndDate IsNot Nothing Then
          FindCensusByPlaceAndDate = Nothing
          Exit For
        Else
          FindCensusByPlaceAndDate = Census
        End If
      End If
    Next
  End Function


  ''' <summary>
  ''' Unlike the place lookup, the date is compared exactly, with no trimming or case folding.
  ''' Because LoadCensusRecord stores dates in upper case, callers must pass upper case to match
  ''' templates read from XML.
  ''' </summary>
  Public Function FindCensusByCountryAndDate(SearchCountry As String, SearchDate As String) As clsCensus
    SearchCountry = SearchCountry.ToLower
    FindCensusByCountryAndDate = items.Find(Function(p) p.Country.ToLower = SearchCountry And p.CensusDate = SearchDate)
  End Function

  ''' <summary>
  ''' Returns Nothing, not an empty list, when no template has the date. The list is created on the
  ''' first match, and the parameter has no declared type.
  ''' </summary>
  Public Function FindAllCensusByDate(searchdate) As List(Of clsCensus)
    FindAllCensusByDate = Nothing
    For Each _census As clsCensus In items
      If _census.CensusDate = searchdate Then
        If FindAllCensusByDate Is Nothing Then FindAllCensusByDate = New List(Of clsCensus)
        FindAllCensusByDate.Add(_census)
      End If
    Next
  End Function

  ''' <summary>
  ''' Case-insensitive test that ends at the first match; an empty list gives False.
  ''' </summary>
  Public Function RecordTypeExists(searchrecordtype As String) As Boolean
    RecordTypeExists = False
    For Each censusrecord In items
      If censusrecord.RecordType.ToLower = searchrecordtype.ToLower Then
        Return True
      End If
    Next
  End Function

  ''' <summary>
  ''' Case-insensitive test that ends at the first match; an empty list gives False.
  ''' </summary>
  Public Function CountryExists(searchcountry As String) As Boolean
    CountryExists = False
    For Each censusrecord In items
      If censusrecord.Country.ToLower = searchcountry.ToLower Then
        Return True
      End If
    Next
  End Function


  ''' <summary>
  ''' Removes duplicates with ArrayList.Contains, which is case-sensitive, so "Census" and "census"
  ''' would both be listed. The order follows items.
  ''' </summary>
  Public Function AllRecordTypes() As ArrayList
    AllRecordTypes = New ArrayList
    For Each censusrecord As clsCensus In items
      If Not AllRecordTypes.Contains(censusrecord.RecordType) Then
        AllRecordTypes.Add(censusrecord.RecordType)
      End If
    Next
  End Function

  ''' <summary>
  ''' The record type filter ignores case, but duplicate removal is case-sensitive, as in
  ''' AllRecordTypes.
  ''' </summary>
  Public Function AllCountries(RecordType As String) As ArrayList
    AllCountries = New ArrayList
    For Each censusrecord As clsCensus In items
      If censusrecord.RecordType.ToLower = RecordType.ToLower AndAlso Not AllCountries.Contains(censusrecord.Country) Then
        AllCountries.Add(censusrecord.Country)
      End If
    Next
  End Function

  ''' <summary>
  ''' Years are not de-duplicated; two templates with the same country, record type and year each
  ''' add an entry.
  ''' </summary>
  Public Function AllYearsForCountryAndRecordType(searchcountry As String, searchrecordtype As String) As ArrayList
    AllYearsForCountryAndRecordType = New ArrayList
    For Each censusrecord As clsCensus In items
      If LCase(censusrecord.Country) = LCase(searchcountry) And LCase(censusrecord.RecordType) = LCase(searchrecordtype) Then
        AllYearsForCountryAndRecordType.Add(censusrecord.Year)
      End If
    Next
  End Function

#End Region

#Region "XML file"

  ''' <summary>
  ''' Builds one Entry for a template. The RecordType, Country and Year attributes are the keys that
  ''' SaveorLoadCensusXML reads back, and the child elements mirror what LoadCensusRecord and
  ''' LoadCensusColumn parse. The node is created in XMLDoc but not attached; the caller inserts or
  ''' replaces it.
  ''' </summary>
  Private Function GetNewCensusXMLSettingsNode(ByRef XMLDoc As XmlDocument, ThisCensus As clsCensus, ExportFactRecordingMethod As Boolean) As XmlNode
    GetNewCensusXMLSettingsNode = XMLDoc.CreateElement("Entry")

    Dim xmlatt As XmlAttribute
    xmlatt = XMLDoc.CreateAttribute("RecordType")
    xmlatt.Value = ThisCensus.RecordType
    GetNewCensusXMLSettingsNode.Attributes.Append(xmlatt)

    xmlatt = XMLDoc.CreateAttribute("Country")
    xmlatt.Value = ThisCensus.Country
    GetNewCensusXMLSettingsNode.Attributes.Append(xmlatt)

    xmlatt = XMLDoc.CreateAttribute("Year")
    xmlatt.Value = ThisCensus.Year
    GetNewCensusXMLSettingsNode.Attributes.Append(xmlatt)

    Dim xmlele As XmlElement
    xmlele = XMLDoc.CreateElement("Modified")
    ' Written as "1" only when the template is modified and SaveForce is off, so a forced save
    ' marks every written template as unmodified.
    If ThisCensus.Modified And Not SaveForce Then
      xmlele.InnerText = "1"
    Else
      xmlele.InnerText = "0"
    End If
    GetNewCensusXMLSettingsNode.AppendChild(xmlele)

    xmlele = XMLDoc.CreateElement("Date")
    xmlele.InnerText = ThisCensus.CensusDate
    GetNewCensusXMLSettingsNode.AppendChild(xmlele)

    xmlele = XMLDoc.CreateElement("Reference")
    xmlele.InnerText = ThisCensus.Reference
    GetNewCensusXMLSettingsNode.AppendChild(xmlele)

    xmlele = XMLDoc.CreateElement("ColumnFrozen")
    xmlele.InnerText = ThisCensus.ColumnFrozen.ToString.Trim
    GetNewCensusXMLSettingsNode.AppendChild(xmlele)

    xmlele = XMLDoc.CreateElement("FactType")
    ' With ExportFactRecordingMethod False, FactType is written as 0 and CustomFact as empty, so
    ' the exported templates carry no fact recording choice.
    If ExportFactRecordingMethod Then
      xmlele.InnerText = ThisCensus.FactType
    Else
      xmlele.InnerText = 0
    End If
    GetNewCensusXMLSettingsNode.AppendChild(xmlele)

    xmlele = XMLDoc.CreateElement("CustomFact")
    If ExportFactRecordingMethod Then
      xmlele.InnerText = ThisCensus.CustomFact
    Else
      xmlele.InnerText = ""
    End If
    GetNewCensusXMLSettingsNode.AppendChild(xmlele)

    Dim thiscolumnele As XmlElement
    Dim thislistitemele As XmlElement

    For Each _column In ThisCensus.Columns
      thiscolumnele = XMLDoc.CreateElement("Column")

      xmlele = XMLDoc.CreateElement("ColumnType")
      xmlele.InnerText = _column.Column
      thiscolumnele.AppendChild(xmlele)

      xmlele = XMLDoc.CreateElement("FullTitle")
      xmlele.InnerText = _column.FullTitle
      thiscolumnele.AppendChild(xmlele)

      xmlele = XMLDoc.CreateElement("ShortTitle")
      xmlele.InnerText = _column.ShortTitle
      thiscolumnele.AppendChild(xmlele)

      xmlele = XMLDoc.CreateElement("MinWidth")
      xmlele.InnerText = _column.MinWidth.ToString.Trim
      thiscolumnele.AppendChild(xmlele)

      ' Omitted for the default vAlwaysDisplay. LoadCensusColumn starts each column at
      ' vAlwaysDisplay, so a save followed by a load keeps the value.
      If _column.AutoTextVisibility <> EnumAutoTextVisibility.vAlwaysDisplay Then
        xmlele = XMLDoc.CreateElement("AutoTextVisibility")
        xmlele.InnerText = _column.AutoTextVisibility
        thiscolumnele.AppendChild(xmlele)
      End If

      xmlele = XMLDoc.CreateElement("RecordingLocation")
      xmlele.InnerText = _column.RecordingLocation
      thiscolumnele.AppendChild(xmlele)

      ' Omitted when empty; the loader's starting value is also "", so nothing is lost.
      If _column.NoteCaption <> "" Then
        xmlele = XMLDoc.CreateElement("NoteCaption")
        xmlele.InnerText = _column.NoteCaption
        thiscolumnele.AppendChild(xmlele)
      End If

      xmlele = XMLDoc.CreateElement("RecordIfBlank")
      xmlele.InnerText = _column.RecordIfBlank.ToString
      thiscolumnele.AppendChild(xmlele)

      ' Written only for the name column, with an empty Format stored as "0", which is the same
      ' default that ReturnDefaultCensusColumnDetails gives.
      If _column.Column = EnumCensusColumns.cName Then
        xmlele = XMLDoc.CreateElement("Format")
        xmlele.InnerText = IIf(_column.Format = "", "0", _column.Format)
        thiscolumnele.AppendChild(xmlele)
      End If

      ' Written only when True on an age column; a load without the element leaves AgeUseMonth at
      ' the structure default.
      If _column.Column = EnumCensusColumns.cAge AndAlso _column.AgeUseMonth Then
        xmlele = XMLDoc.CreateElement("AgeUseMonth")
        xmlele.InnerText = "True"
        thiscolumnele.AppendChild(xmlele)
      End If


      ' Each Item is nested directly in its Column, holding ListItem, NoteTitle and, only when
      ' non-empty, KeyField, which is the layout that LoadCensusColumn reads.
      If _column.ItemList IsNot Nothing AndAlso _column.ItemList.Count > 0 Then
        For Each myitem In _column.ItemList
          thislistitemele = XMLDoc.CreateElement("Item")

          xmlele = XMLDoc.CreateElement("ListItem")
          xmlele.InnerText = myitem.ListItem
          thislistitemele.AppendChild(xmlele)

          xmlele = XMLDoc.CreateElement("NoteTitle")
          xmlele.InnerText = myitem.NoteTitle
          thislistitemele.AppendChild(xmlele)

          If myitem.KeyField <> "" Then
            xmlele = XMLDoc.CreateElement("KeyField")
            xmlele.InnerText = myitem.KeyField
            thislistitemele.AppendChild(xmlele)
          End If

          thiscolumnele.AppendChild(thislistitemele)
        Next
      End If

      GetNewCensusXMLSettingsNode.AppendChild(thiscolumnele)

    Next


  End Function

#End Region

#Region "Settings"


  ''' <summary>
  ''' Sets shared defaults first, then titles and a minimum width per column type. Types not listed
  ''' get blank titles and width 70. Only the marriage condition column gets an item list: Unm, Mar
  ''' and Wid with empty key fields, which LoadCensusColumn maps to Single, Married and Widow when
  ''' they come back from XML.
  ''' </summary>
  Public Function ReturnDefaultCensusColumnDetails(colname As EnumCensusColumns) As strucCensusColumns
    ReturnDefaultCensusColumnDetails = Nothing
    With ReturnDefaultCensusColumnDetails
      .ShortTitle = "" : .FullTitle = "" : .Column = colname
      .RecordingLocation = EnumRecordingLocation.cDefault
      .RecordIfBlank = True : .Validation = EnumValidationType.vNone : .Format = "" : .NoteCaption = "" : .AgeUseMonth = False
      Select Case colname
        Case EnumCensusColumns.cAge, EnumCensusColumns.cAgeRounded
          .ShortTitle = "Age" : .FullTitle = "Age" : .MinWidth = 35 : .AgeUseMonth = False
        Case EnumCensusColumns.cAgeNextBirthday
          .ShortTitle = "Age next birthday" : .FullTitle = "Age next birthday" : .MinWidth = 35
        Case EnumCensusColumns.cBirthDate
          .ShortTitle = "Birthdate" : .FullTitle = "Birthdate" : .MinWidth = 70
        Case EnumCensusColumns.cGender
          .ShortTitle = "Gender" : .FullTitle = "Gender" : .MinWidth = 35
        Case EnumCensusColumns.cPhysicalDescription
          .ShortTitle = "Infirmity" : .FullTitle = "Infirmity" : .MinWidth = 50
        Case EnumCensusColumns.cMarriageCondition
          .ShortTitle = "Married?" : .FullTitle = "Condition as to marriage" : .MinWidth = 60
          .ItemList = New List(Of strucCensusColumns.strucColumnItemList)
          .ItemList.Add(New strucCensusColumns.strucColumnItemList("Unm", "Unmarried", ""))
          .ItemList.Add(New strucCensusColumns.strucColumnItemList("Mar", "Married", ""))
          .ItemList.Add(New strucCensusColumns.strucColumnItemList("Wid", "Wid.", ""))
        Case EnumCensusColumns.cName
          .ShortTitle = "Name" : .FullTitle = "Name of person" : .MinWidth = 150 : .Format = "0"
        Case EnumCensusColumns.cOccupation
          .ShortTitle = "Occupation" : .FullTitle = "Rank, Profession or Occupation" : .MinWidth = 150
        Case EnumCensusColumns.cPlaceOfBirth
          .ShortTitle = "Born" : .FullTitle = "Where born?" : .MinWidth = 180
        Case EnumCensusColumns.cRelationship
          .ShortTitle = "Relation" : .FullTitle = "Relationship to head of family?" : .MinWidth = 70
        Case EnumCensusColumns.cNationality
          .ShortTitle = "Nationality" : .FullTitle = "Nationality" : .MinWidth = 90
        Case EnumCensusColumns.cReligion
          .ShortTitle = "Religion" : .FullTitle = "Religion" : .MinWidth = 90
        Case Else
          .ShortTitle = "" : .FullTitle = "" : .MinWidth = 70
      End Select
    End With
  End Function

  ''' <summary>
  ''' Appends twelve relationship entries without clearing the list. KeyField repeats the item,
  ''' except for Visitor, Lodger and Servant, which get an empty KeyField.
  ''' </summary>
  Public Sub PopulateRelationshipItemList(ByRef ilist As List(Of strucCensusColumns.strucColumnItemList))
    For Each item In {"Head", "Wife", "Husband", "Son", "Daughter", "Father", "Mother", "Sister", "Brother", "Visitor", "Lodger", "Servant"}
      Dim i As strucCensusColumns.strucColumnItemList
      i.ListItem = item : i.NoteTitle = item
      If item = "Visitor" Or item = "Lodger" Or item = "Servant" Then
        i.KeyField = ""
      Else
        i.KeyField = item
      End If
      ilist.Add(i)
    Next
  End Sub

  ''' <summary>
  ''' Appends S, M and W with key fields Single, Married and Widow, the same keys the loader derives
  ''' for the Unm, Mar and Wid abbreviations.
  ''' </summary>
  Public Sub PopulateMarriageConditionItemList(ByRef ilist As List(Of strucCensusColumns.strucColumnItemList))
    Dim i As strucCensusColumns.strucColumnItemList

    i.ListItem = "S" : i.NoteTitle = "Single" : i.KeyField = "Single"
    ilist.Add(i)

    i.ListItem = "M" : i.NoteTitle = "Married" : i.KeyField = "Married"
    ilist.Add(i)

    i.ListItem = "W" : i.NoteTitle = "Wid." : i.KeyField = "Widow"
    ilist.Add(i)
  End Sub

  ''' <summary>
  ''' Appends M and F with key fields Male and Female.
  ''' </summary>
  Public Sub PopulateGenderItemList(ByRef ilist As List(Of strucCensusColumns.strucColumnItemList))
    Dim i As strucCensusColumns.strucColumnItemList

    i.ListItem = "M" : i.NoteTitle = "Male" : i.KeyField = "Male"
    ilist.Add(i)

    i.ListItem = "F" : i.NoteTitle = "Female" : i.KeyField = "Female"
    ilist.Add(i)
  End Sub

  ''' <summary>
  ''' Builds one column from a Column element. Unknown child elements are ignored, numeric fields
  ''' use Val so that non-numeric text becomes 0, and booleans are True only for "true" in any case.
  ''' Empty lists on relationship, gender and marriage columns get the default items, and a column
  ''' lacking either title is dropped.
  ''' </summary>
  Private Sub LoadCensusColumn(rootnode As XmlNode, ByRef c As clsCensus)
    Dim myColumn As strucCensusColumns
    myColumn = New strucCensusColumns() : myColumn.FullTitle = "" : myColumn.ShortTitle = ""
    myColumn.AutoTextVisibility = EnumAutoTextVisibility.vAlwaysDisplay : myColumn.NoteCaption = ""
    myColumn.ItemList = New List(Of strucCensusColumns.strucColumnItemList)
    For Each n As XmlNode In rootnode.ChildNodes
      Select Case n.Name
        Case "ColumnType"
          myColumn.Column = Val(n.InnerText)
        Case "FullTitle"
          myColumn.FullTitle = n.InnerText
        Case "ShortTitle"
          myColumn.ShortTitle = n.InnerText
        Case "MinWidth"
          myColumn.MinWidth = Val(n.InnerText)
        Case "AutoTextVisibility"
          myColumn.AutoTextVisibility = n.InnerText
        Case "RecordingLocation"
          myColumn.RecordingLocation = n.InnerText
        Case "NoteCaption"
          myColumn.NoteCaption = n.InnerText
        Case "RecordIfBlank"
          myColumn.RecordIfBlank = IIf(n.InnerText.ToLower = "true", True, False)
        Case "Format"
          myColumn.Format = n.InnerText
        Case "AgeUseMonth"
          myColumn.AgeUseMonth = IIf(n.InnerText.ToLower = "true", True, False)
        Case "Item"
          Dim myitem As strucCensusColumns.strucColumnItemList
          myitem.ListItem = "" : myitem.NoteTitle = "" : myitem.KeyField = ""
          For Each listitemnode As XmlNode In n.ChildNodes
            If listitemnode.Name = "ListItem" Then
              myitem.ListItem = listitemnode.InnerText
            ElseIf listitemnode.Name = "NoteTitle" Then
              myitem.NoteTitle = listitemnode.InnerText
            ElseIf listitemnode.Name = "KeyField" Then
              myitem.KeyField = listitemnode.InnerText
            End If
            ' This runs after each child of an Item. An Item with ListItem "Wid" and no KeyField
            ' therefore ends with KeyField "Widow", and a later KeyField element overrides it. It
            ' depends on ColumnType coming before the Items, because myColumn.Column is tested as
            ' read so far; GetNewCensusXMLSettingsNode writes ColumnType first.
            If myColumn.Column = EnumCensusColumns.cMarriageCondition And myitem.KeyField = "" Then
              Select Case myitem.ListItem
                Case "Unm", "S" : myitem.KeyField = "Single"
                Case "Mar", "M" : myitem.KeyField = "Married"
                Case "Wid", "W" : myitem.KeyField = "Widow"
              End Select
            End If
          Next
          myColumn.ItemList.Add(myitem)
      End Select
    Next
    ' Fills defaults only when the file gave no items, so a user's own list is never merged with
    ' the built-in one.
    If myColumn.Column = EnumCensusColumns.cRelationship And myColumn.ItemList.Count = 0 Then
      PopulateRelationshipItemList(myColumn.ItemList)
    ElseIf myColumn.Column = EnumCensusColumns.cGender And myColumn.ItemList.Count = 0 Then
      PopulateGenderItemList(myColumn.ItemList)
    ElseIf myColumn.Column = EnumCensusColumns.cMarriageCondition And myColumn.ItemList.Count = 0 Then
      PopulateMarriageConditionItemList(myColumn.ItemList)
    End If
    If myColumn.FullTitle <> "" And myColumn.ShortTitle <> "" Then
      c.Columns.Add(myColumn)
    End If
  End Sub

  ''' <summary>
  ''' Builds a template from an Entry and appends it to items. It does not replace an existing item;
  ''' the caller removes the old one first. Dates are stored in upper case, and Modified is True
  ''' only for the text "1".
  ''' </summary>
  Private Sub LoadCensusRecord(NodeRecordType As String, NodeCountry As String, NodeYear As String, rootNode As XmlNode)
    Dim c As New clsCensus(NodeCountry, NodeYear, "", "", NodeRecordType, 0, "")
    For Each n As XmlNode In rootNode.ChildNodes
      Select Case n.Name
        Case "Date"
          c.CensusDate = n.InnerText.ToUpper
        Case "Reference"
          c.Reference = n.InnerText
        Case "ColumnFrozen"
          c.ColumnFrozen = n.InnerText
        Case "FactType"
          c.FactType = n.InnerText
        Case "CustomFact"
          c.CustomFact = n.InnerText
        Case "Modified"
          If n.InnerText = "1" Then
            c.Modified = True
          Else
            c.Modified = False
          End If
        Case "Column"
          LoadCensusColumn(n, c)
      End Select
    Next
    items.Add(c)

  End Sub

  ''' <summary>
  ''' Replaces any file at filepath with an empty Settings/CensusSettings skeleton. It is a valid
  ''' target for a save, because SaveorLoadCensusXML loads the file before writing. No Version
  ''' attribute is written; only loads from the user path read it. It returns False after reporting
  ''' any delete or save error.
  ''' </summary>
  Public Function CreateNewCensusXMLFile(filepath As String) As Boolean
    Try
      IO.File.Delete(filepath)
    Catch ex As Exception
      ASMessageBox("Error overwriting census template file. Error: " & ex.Message & ". Settings File: '" & filepath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
      Return False
    End Try

    Dim settingsdoc As New XmlDocument
    Dim xmldec = settingsdoc.CreateXmlDeclaration("1.0", Nothing, Nothing)
    xmldec.Encoding = "UTF-8"
    xmldec.Standalone = "yes"
    ' A new document has no DocumentElement, so this is Nothing and InsertBefore appends the
    ' declaration, which leaves it as the first node.
    Dim root = settingsdoc.DocumentElement
    settingsdoc.InsertBefore(xmldec, root)

    Dim SettingsRootNode As XmlNode = settingsdoc.CreateElement("Settings")
    Dim CensusRootNode As XmlNode = settingsdoc.CreateElement("CensusSettings")
    SettingsRootNode.AppendChild(CensusRootNode)

    settingsdoc.AppendChild(SettingsRootNode)
    Try
      settingsdoc.Save(filepath)
      CreateNewCensusXMLFile = True
    Catch ex As Exception
      ASMessageBox("Error creating census template file. Error: " & ex.Message & ". Settings File: '" & filepath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, Nothing)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Loads templates from the installed Settings.xml. AllSettings False keeps templates flagged
  ''' Modified. It then flags every item for saving and writes them all to the user file. Items that
  ''' do not appear in the installed file stay in the list and are saved as well.
  ''' </summary>
  Public Sub ResetSettings(AllSettings As Boolean)
    Dim CensusRootNodeSettingsDefaultFilepath As String = AppDomain.CurrentDomain.BaseDirectory & "Settings.xml"
    ' Passing the installed path as an import path leaves CensusSettingsVersion untouched.
    SaveorLoadCensusXML(False, CensusRootNodeSettingsDefaultFilepath, Not AllSettings)
    For i = 0 To items.Count - 1
      Dim c As clsCensus = items(i)
      c.Save = True
      items(i) = c
    Next
    SaveorLoadCensusXML(True)
  End Sub

  ''' <summary>
  ''' An empty path means the user's settings file. Loading replaces or adds items from each Entry
  ''' and never writes. Saving edits the loaded document in three steps: it removes entries with no
  ''' matching item, replaces matched entries flagged Save, then appends items still flagged Save.
  ''' The file is written last, so an error leaves it unchanged and is reported.
  ''' </summary>
  Public Sub SaveorLoadCensusXML(Save As Boolean, Optional ImportExportFilePath As String = "", Optional OnlyReplaceUnModifiedNodes As Boolean = False, Optional ExportFactRecordingMethod As Boolean = True)
    Dim SettingsFilePath As String = ImportExportFilePath
    If SettingsFilePath = "" Then SettingsFilePath = Opt.GetSettingsXMLFilePath

    If SettingsFilePath <> "" Then
      Try
        Dim doc As New XmlDocument
        doc.Load(SettingsFilePath)
        Dim rootnode As XmlNode = doc.DocumentElement

        If rootnode.Name <> "Settings" Then
          ASMessageBox("The settings file appears to be corrupt as there isn't a Settings node as the root of the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        Else
          ' The version is read only on a plain load of the user file. A missing Version attribute
          ' throws here and is reported as a loading error.
          If ImportExportFilePath = "" And Save = False Then CensusSettingsVersion = rootnode.Attributes("Version").Value
        End If

        Dim censusrootnode As XmlNode = Nothing
        For Each n As XmlNode In rootnode.ChildNodes
          If n.Name = "CensusSettings" Then
            censusrootnode = n
            Exit For
          End If
        Next

        If censusrootnode Is Nothing Then
          ASMessageBox("The settings file appears to be corrupt as there isn't a CensusSettings node in the file", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
          Exit Sub
        End If

        Dim currentCountry As String = ""
        Dim currentYear As String = ""
        Dim currentrecordType As String = ""
        Dim currentXMLentry As XmlNode

        ' A counted While loop is used because entries are removed as it runs. For entries A, B
        ' and C with A removed at l = 0, l drops to -1, then rises to 0 and reads B, so no sibling
        ' is skipped.
        Dim l As Long = 0
        While l <= censusrootnode.ChildNodes.Count - 1
          currentXMLentry = censusrootnode.ChildNodes(l)
          If currentXMLentry.Name <> "Entry" Then
            ASMessageBox("The Settings file appears to be corrupt as the CensusSettings node contains a child node with name " & currentXMLentry.Name, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
          End If
          currentCountry = currentXMLentry.Attributes("Country").Value
          currentYear = currentXMLentry.Attributes("Year").Value

          ' Entries without a RecordType attribute are treated as Census templates.
          If Not currentXMLentry.Attributes.GetNamedItem("RecordType") Is Nothing Then
            currentrecordType = currentXMLentry.Attributes("RecordType").Value
          Else
            currentrecordType = "Census"
          End If

          If Save Then

            Dim thiscensus As clsCensus = FindCensus(currentrecordType, currentCountry, currentYear)
            If thiscensus Is Nothing Then
              censusrootnode.RemoveChild(currentXMLentry)
              l = l - 1
            Else
              ' Clearing Save after the replacement stops the append pass below from adding the
              ' same template a second time. Storing it back into items keeps the list entry
              ' holding the cleared flag.
              If thiscensus.Save Or SaveForce Then
                Dim i As Integer = items.IndexOf(thiscensus)
                censusrootnode.ReplaceChild(GetNewCensusXMLSettingsNode(doc, thiscensus, ExportFactRecordingMethod), currentXMLentry)
                thiscensus.Save = False
                items(i) = thiscensus
              End If
            End If
          Else
            Dim thiscensus As clsCensus = FindCensus(currentrecordType, currentCountry, currentYear)
            ' Loads when there is no match, when OnlyReplaceUnModifiedNodes is off, or when the
            ' match is unmodified. With the option on, a modified template is kept, an unmodified
            ' one is replaced and an unknown entry is added.
            If thiscensus Is Nothing Or (Not thiscensus Is Nothing AndAlso (Not OnlyReplaceUnModifiedNodes Or (OnlyReplaceUnModifiedNodes And Not thiscensus.Modified))) Then
              ' The old item is removed and the new one appended, so a replaced template moves to
              ' the end of items.
              If Not thiscensus Is Nothing Then items.Remove(thiscensus)
              LoadCensusRecord(currentrecordType, currentCountry, currentYear, currentXMLentry)
            End If
          End If

          l += 1
        End While

        ' Items still flagged Save at this point had no entry in the file, so they are added as
        ' new entries.
        If Save Then
          For i = 0 To items.Count - 1
            Dim thiscensus = items(i)
            If thiscensus.Save Then
              censusrootnode.AppendChild(GetNewCensusXMLSettingsNode(doc, thiscensus, ExportFactRecordingMethod))
              thiscensus.Save = False
              items(i) = thiscensus
            End If
          Next
          doc.Save(SettingsFilePath)
        End If

        doc = Nothing
      Catch ex As Exception
        If Save Then
          ASMessageBox("Error: Saving census settings. Changes to census settings were not saved. Error: " & ex.Message & ". Settings File: '" & SettingsFilePath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        Else
          ASMessageBox("Error: Loading census settings. Error: " & ex.Message & ". Settings File: '" & SettingsFilePath, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        End If
      End Try
    End If
  End Sub

#End Region



End Class
