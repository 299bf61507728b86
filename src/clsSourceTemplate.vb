''' <summary>
''' A source template holds its display labels (collection, category, subcategory, name) and an
''' ordered list of field definitions filled through AddField. Each field turns its textual type
''' code into the enum and can report a placeholder default for a given source type code, plus a
''' longer type code. ToString joins the labels and adds a prefix when an AS template is linked.
''' </summary>
Public Class clsSourceTemplate

    Enum stFieldType
        TX = 1
        DT = 2
        PL = 3
        AD = 4
        NM = 5
        RP = 6
        UL = 7
        EN = 8
        Other = 9
    End Enum

    Public Class clsFieldDefinition
        Public Name As String
        Public Code As String
        Public Type As stFieldType
        Public Prompt As String
        Public Citation As Boolean

        Sub New(_Name As String, _Code As String, _Type As String, _Prompt As String, _Citation As Boolean)
            Name = _Name
            Code = _Code
            Prompt = _Prompt
            ' TryParse matches enum member names such as "DT"; an unrecognized name, including an
            ' empty string, leaves the type as Other.
            If [Enum].TryParse(_Type, Type) = False Then Type = stFieldType.Other
            Citation = _Citation
        End Sub

        ''' <summary>
        ''' Field codes are compared case-insensitively through ToLower, but SourceType must match
        ''' exactly, such as "01". Any case that matches no rule falls through to an empty string.
        ''' For example, an NM field coded "principal_2" with SourceType "01" fails all three NM
        ''' tests and returns "".
        ''' </summary>
        Public Function DefaultValue(SourceType As String) As String
            Select Case Type
                Case stFieldType.NM
                    If (Code.ToLower = "head_of_household" Or Code.ToLower = "persons_s_of_interest") And SourceType = "01" Then Return "{KEYPERSON}"
                    If Code.ToLower = "principal_2" And SourceType = "03" Then Return "{SPOUSE}"
                    If Code.ToLower <> "principal_2" Then Return "{KEYPERSON}"
                Case stFieldType.DT
                    If Code.ToLower = "year" Then Return "{YEAR}"
                    If Code.ToLower = "date" Then Return "{DATE}"
                Case stFieldType.PL
                    Return "{PLACE}"
                Case stFieldType.AD
                    Return "{ADDR}"
                Case stFieldType.EN
                    If Code.ToLower = "region" Then
                        ' For any other source type, a region returns an empty string right away
                        ' instead of falling through to the later checks.
                        If SourceType = "01" Then Return "{COUNTRY}" Else Return ""
                    End If
                    If Code.ToLower = "document_type" Then
                        If SourceType = "03" Then Return "Certification"
                        If SourceType = "05" Then Return "Register"
                        Return ""
                    End If
                    If Code.ToLower = "event_type" Or Code.ToLower = "type" Then Return "{SOURCETYPE}"
                Case stFieldType.RP
                    Return "{REPO}"
                Case stFieldType.TX
                    If Code.ToLower = "reference" Or Code.ToLower = "census_id" Then Return "{REF}"
                    If Code.ToLower = "venue" Or Code.ToLower = "church" Then Return "{ADDR}"
            End Select
            Return ""
        End Function

        ''' <summary>
        ''' Other, or any value not listed, yields an empty string.
        ''' </summary>
        Public Function GetFullFieldTypeCode() As String
            Select Case Type
                Case stFieldType.TX : Return "TEXT"
                Case stFieldType.DT : Return "DATE"
                Case stFieldType.PL : Return "PLAC"
                Case stFieldType.AD : Return "ADDR"
                Case stFieldType.NM : Return "NAME"
                Case stFieldType.RP : Return "REPO"
                Case stFieldType.UL : Return "URL"
                Case stFieldType.EN : Return "ENUM"
                Case Else : Return ""
            End Select
        End Function
    End Class

    Public ID As Long
    Public Name As String
    Public Collection As String
    Public Category As String
    Public SubCategory As String
    Public JustBasicInfo As Boolean
    Public LinkedASTemplate As clsSourceTemplateAS = Nothing

    Public fields As New List(Of clsFieldDefinition)

    Sub New(_id As Long, _Name As String, _Collection As String, _Category As String, _SubCategory As String)
        Me.ID = _id
        Me.Name = _Name
        Me.Collection = _Collection
        Me.Category = _Category
        Me.SubCategory = _SubCategory
        ' Every new template starts with JustBasicInfo set to True.
        Me.JustBasicInfo = True
    End Sub

    Public Sub AddField(Name As String, Code As String, Type As String, Prompt As String, Citation As String)
        ' Citation becomes True only for exactly "Y", so "y" or "Yes" give False.
        fields.Add(New clsFieldDefinition(Name, Code, Type, Prompt, IIf(Citation = "Y", True, False)))
    End Sub

    Public Overrides Function ToString() As String
        ' Empty category or subcategory parts are left out. For example, Collection "A", Category
        ' "B", SubCategory "" and Name "N" give "A: B: N", or "[Imported] A: B: N" when a template
        ' is linked.
        Return IIf(Me.LinkedASTemplate IsNot Nothing, "[Imported] ", "") & Collection & ":" & IIf(Me.Category <> "", " " & Category & ":", "") & IIf(Me.SubCategory <> "", " " & SubCategory & ":", "") & " " & Name
    End Function
End Class
