''' <summary>
''' Copies the citation (SOUR), image (OBJE), note (NOTE) and witness (_SHAR or _SHAN) children of
''' one GEDCOM fact and places them under another fact. GetRecordsForFact empties the four lists,
''' resets every Keep flag, then fills the lists from the source fact. The caller must set the Keep
''' flags after that call and then call AddRecordsToFact. Only flagged, non-empty lists are placed.
''' Each kind is grouped next to the target's existing children of the same kind, or next to a
''' neighbouring kind.
''' </summary>
Public Class clsCopyCitations
    Public CitationList As New List(Of clsGEDCOMNode)
    Public ImageList As New List(Of clsGEDCOMNode)
    Public NoteList As New List(Of clsGEDCOMNode)
    Public WitnessList As New List(Of clsGEDCOMNode)
    Public KeepCitations As Boolean = False
    Public KeepImages As Boolean = False
    Public KeepNotes As Boolean = False
    Public KeepWitnesses As Boolean = False

    Public ReadOnly Property CitationCount As Integer
        Get
            CitationCount = CitationList.Count
        End Get
    End Property

    Public ReadOnly Property ImageCount As Integer
        Get
            ImageCount = ImageList.Count
        End Get
    End Property

    Public ReadOnly Property NoteCount As Integer
        Get
            NoteCount = NoteList.Count
        End Get
    End Property

    Public ReadOnly Property WitnessCount As Integer
        Get
            WitnessCount = WitnessList.Count
        End Get
    End Property

    Public ReadOnly Property HasRecords As Boolean
        Get
            ' HasRecords counts every list regardless of the Keep flags.
            If (CitationCount + ImageCount + NoteCount + WitnessCount) > 0 Then
                HasRecords = True
            Else
                HasRecords = False
            End If
        End Get
    End Property

    Public Sub Clear()
        CitationList.Clear()
        ImageList.Clear()
        NoteList.Clear()
        WitnessList.Clear()
        KeepCitations = False
        KeepImages = False
        KeepNotes = False
        KeepWitnesses = False
    End Sub
    Public Sub GetRecordsForFact(ByVal Factnode As clsGEDCOMNode)
        Call Clear()
        If Factnode Is Nothing Then Exit Sub
        ' Only direct children are scanned, following NextNode from FirstChild, and keywords match
        ' case-insensitively. The lists hold the source's node objects themselves. A Nothing fact
        ' leaves all lists empty.
        Dim tempnode As clsGEDCOMNode = Factnode.FirstChild
        Do While Not tempnode Is Nothing
            If tempnode.keyword.Equals("SOUR", StringComparison.OrdinalIgnoreCase) Then CitationList.Add(tempnode)
            If tempnode.keyword.Equals("OBJE", StringComparison.OrdinalIgnoreCase) Then ImageList.Add(tempnode)
            If tempnode.keyword.Equals("NOTE", StringComparison.OrdinalIgnoreCase) Then NoteList.Add(tempnode)
            If tempnode.keyword.Equals("_SHAR", StringComparison.OrdinalIgnoreCase) Or tempnode.keyword.Equals("_SHAN", StringComparison.OrdinalIgnoreCase) Then WitnessList.Add(tempnode)
            tempnode = tempnode.NextNode
        Loop
    End Sub

    Public Sub AddRecordsToFact(ByVal Factnode As clsGEDCOMNode)
        Dim firstsour As clsGEDCOMNode = Nothing
        Dim lastsour As clsGEDCOMNode = Nothing
        Dim firstobje As clsGEDCOMNode = Nothing
        Dim lastobje As clsGEDCOMNode = Nothing
        Dim firstnote As clsGEDCOMNode = Nothing
        Dim lastnote As clsGEDCOMNode = Nothing
        Dim firstshar As clsGEDCOMNode = Nothing
        Dim lastshar As clsGEDCOMNode = Nothing
        Dim tempnode As clsGEDCOMNode
        If Not Factnode Is Nothing Then
            ' Records the first and last child of each kind already under the target. ElseIf puts
            ' a child in at most one group.
            tempnode = Factnode.FirstChild
            Do While Not tempnode Is Nothing
                If tempnode.keyword.Equals("SOUR", StringComparison.OrdinalIgnoreCase) Then
                    If firstsour Is Nothing Then firstsour = tempnode
                    lastsour = tempnode
                ElseIf tempnode.keyword.Equals("OBJE", StringComparison.OrdinalIgnoreCase) Then
                    If firstobje Is Nothing Then firstobje = tempnode
                    lastobje = tempnode
                ElseIf tempnode.keyword.Equals("NOTE", StringComparison.OrdinalIgnoreCase) Then
                    If firstnote Is Nothing Then firstnote = tempnode
                    lastnote = tempnode
                ElseIf tempnode.keyword.Equals("_SHAR", StringComparison.OrdinalIgnoreCase) Or tempnode.keyword.Equals("_SHAN", StringComparison.OrdinalIgnoreCase) Then
                    If firstshar Is Nothing Then firstshar = tempnode
                    lastshar = tempnode
                End If
                tempnode = tempnode.NextNode
            Loop
        End If
        If KeepCitations And CitationCount > 0 Then
            For Each sour As clsGEDCOMNode In CitationList
                ' Later nodes of a kind go after the node returned for the one before, keeping the
                ' list order. When the target has no citation yet, the first is anchored after the
                ' last witness, else before the first image, else before the first note, else
                ' after the fact's last child.
                If Not lastsour Is Nothing Then
                    lastsour = GL.InsertExistingNodeAfter(lastsour, sour)
                Else
                    If Not lastshar Is Nothing Then
                        lastsour = GL.InsertExistingNodeAfter(lastshar, sour)
                    ElseIf Not firstobje Is Nothing Then
                        lastsour = GL.InsertExistingNodeBefore(firstobje, sour)
                    ElseIf Not firstnote Is Nothing Then
                        lastsour = GL.InsertExistingNodeBefore(firstnote, sour)
                    Else
                        lastsour = GL.InsertExistingNodeAfter(Factnode.LastChild, sour)
                    End If
                    ' firstsour and lastsour now refer to the returned node. The following loops
                    ' pick their anchors from these, so the order of the four blocks matters.
                    ' Example: a target holding DATE, PLAC and NOTE, with two kept citations and
                    ' one image. The first citation goes to InsertExistingNodeBefore with the
                    ' NOTE, and the second is anchored after the returned node. The image is then
                    ' anchored after the second citation.
                    firstsour = lastsour
                End If
            Next
        End If
        If KeepImages And ImageCount > 0 Then
            For Each obje As clsGEDCOMNode In ImageList
                If Not lastobje Is Nothing Then
                    lastobje = GL.InsertExistingNodeAfter(lastobje, obje)
                Else
                    ' Without existing images, the anchor is after the last citation, else before
                    ' the first note, else after the last witness, else after the fact's last
                    ' child.
                    If Not lastsour Is Nothing Then
                        lastobje = GL.InsertExistingNodeAfter(lastsour, obje)
                    ElseIf Not firstnote Is Nothing Then
                        lastobje = GL.InsertExistingNodeBefore(firstnote, obje)
                    ElseIf Not lastshar Is Nothing Then
                        lastobje = GL.InsertExistingNodeAfter(lastshar, obje)
                    Else
                        lastobje = GL.InsertExistingNodeAfter(Factnode.LastChild, obje)
                    End If
                    firstobje = lastobje
                End If
            Next
        End If
        If KeepNotes And NoteCount > 0 Then
            For Each note As clsGEDCOMNode In NoteList
                If Not lastnote Is Nothing Then
                    lastnote = GL.InsertExistingNodeAfter(lastnote, note)
                Else
                    ' Without existing notes, the anchor is after the last image, else after the
                    ' last citation, else after the last witness, else after the fact's last
                    ' child.
                    If Not lastobje Is Nothing Then
                        lastnote = GL.InsertExistingNodeAfter(lastobje, note)
                    ElseIf Not firstsour Is Nothing Then
                        lastnote = GL.InsertExistingNodeAfter(lastsour, note)
                    ElseIf Not lastshar Is Nothing Then
                        lastnote = GL.InsertExistingNodeAfter(lastshar, note)
                    Else
                        lastnote = GL.InsertExistingNodeAfter(Factnode.LastChild, note)
                    End If
                    firstnote = lastnote
                End If
            Next
        End If
        If KeepWitnesses And WitnessCount > 0 Then
            For Each shar As clsGEDCOMNode In WitnessList
                If Not lastshar Is Nothing Then
                    lastshar = GL.InsertExistingNodeAfter(lastshar, shar)
                Else
                    ' Witnesses with no existing group are anchored before the first citation,
                    ' else before the first image, else before the first note, else after the
                    ' fact's last child.
                    If Not firstsour Is Nothing Then
                        lastshar = GL.InsertExistingNodeBefore(firstsour, shar)
                    ElseIf Not lastobje Is Nothing Then
                        lastshar = GL.InsertExistingNodeBefore(firstobje, shar)
                    ElseIf Not lastnote Is Nothing Then
                        lastshar = GL.InsertExistingNodeBefore(firstnote, shar)
                    Else
                        lastshar = GL.InsertExistingNodeAfter(Factnode.LastChild, shar)
                    End If
                    firstshar = lastshar
                End If
            Next
        End If
    End Sub
End Class
