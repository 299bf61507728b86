Partial Public Class clsAutoText

    ''' <summary>
    ''' Pre-pend the formatting string with the correct start tags and post-pend the formatting string with the correct end tags.
    ''' </summary>
    ''' <param name="StyleName"></param>
    ''' <remarks></remarks>
    Private Sub UpdateRTFStyle(ByVal StyleName As String)
        Dim reString As String = ""
        Dim RestoreString As String = ""
#Disable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
#Disable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
        Dim wsName As String = Opt.GetStringValue(StyleName & "Font", "00")
#Enable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
#Enable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
        ' An empty font name adds no font tag.
        If wsName <> "" Then
            reString = "<font=""" & wsName & """>"
            ' Font is the first and outermost tag, so its closing tag is assigned rather than
            ' prepended.
            RestoreString = "</font>"
        End If
#Disable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
#Disable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
        Dim wsSize As Integer = Opt.GetIntegerValue(StyleName & "FontSize", "00")
#Enable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
#Enable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
        If wsSize <> 0 Then
            ' Zero means no size change. A positive size gets an explicit plus, so 2 gives
            ' <fs="+2">, while -1 gives <fs="-1"> from ToString.
            reString &= "<fs=""" & IIf(wsSize > 0, "+", "") & wsSize.ToString & """>"
            ' Each closing tag is put in front of the earlier ones so tags close in reverse order
            ' of opening, e.g. bold and italics give "<b><i>" and "</i></b>".
            RestoreString = "</fs>" & RestoreString
        End If
#Disable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
#Disable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
        Dim wsColour As String = Opt.GetStringValue(StyleName & "Colour", "00")
#Enable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
#Enable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
        If wsColour <> "" Then
            reString &= "<clr=""" & wsColour & """>"
            RestoreString = "</clr>" & RestoreString
        End If
#Disable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
#Disable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
        If Opt.GetBooleanValue(StyleName & "Bold", "00") Then
#Enable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
#Enable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
            reString &= "<b>"
            RestoreString = "</b>" & RestoreString
        End If
#Disable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
#Disable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
        If Opt.GetBooleanValue(StyleName & "Italics", "00") Then
#Enable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
#Enable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
            reString &= "<i>"
            RestoreString = "</i>" & RestoreString
        End If
#Disable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
#Disable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
        If Opt.GetBooleanValue(StyleName & "Underline", "00") Then
#Enable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
#Enable Warning BC42016 ' Conversion from string "00" to type 'Integer' is not valid.
            reString &= "<u>"
            RestoreString = "</u>" & RestoreString
        End If
        ' Any other StyleName builds the tags but leaves all six fields unchanged, so the settings
        ' keys must be exactly RTFTitle, RTFHead or RTFNormal plus a suffix, e.g. RTFTitleBold.
        If StyleName = "RTFTitle" Then
            RTFTitleON = reString
            RTFTitleOFF = RestoreString
        ElseIf StyleName = "RTFHead" Then
            RTFHeadON = reString
            RTFHeadOFF = RestoreString
        ElseIf StyleName = "RTFNormal" Then
            RTFNormalON = reString
            RTFNormalOFF = RestoreString
        End If
    End Sub

    Private Function GetKeyWord(ByVal index As Integer, ByVal keyword As String) As classKeyWord
        Dim reKW As classKeyWord = Nothing
        ' KeyWordList must be set before this is called. The first entry that matches wins.
        For Each kw As classKeyWord In KeyWordList
            If kw.Matches(index, keyword) Then
                reKW = kw
                Exit For
            End If
        Next
        If reKW Is Nothing Then
            'Serious Error
            ASMessageBox("Serious Error - missing auto-text index: " & index.ToString & " keyword: " & keyword, "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
        End If
        ' Returns Nothing after the message when no entry matches, so callers must check for
        ' Nothing.
        Return reKW
    End Function

End Class
