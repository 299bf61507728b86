''' <summary>
''' Lets the user pick keywords for an image from a checked list and returns the chosen set as a
''' comma-separated string. ShowDialog first fills the list from GL.ImageKeyWords plus any keywords
''' from ASImages.GetConcatenatedKeyWordString, all unchecked. It then merges in the caller's string
''' with those entries checked. cmdAdd appends new typed keywords already checked, and OK joins the
''' checked items into ReturnedKeywordString. Matching is case-insensitive throughout, so whichever
''' spelling enters the list first is kept.
''' </summary>
Public Class frmImageKeywords

    Public ReturnedKeywordString As String = ""

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub


    Public Function ShowDialog(KeywordString As String) As DialogResult
        'Set all controls visible and record them, then make invisible
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)

        ' DisplayKeywordList clears the list, so it must run before the caller's keywords are
        ' merged; in the other order the caller's checks would be wiped.
        DisplayKeywordList()

        SetColours()

        SetFormFont(Me, ASFont, False)
        SetIcon(Me)

        GetKeyWordListFromString(KeywordString, True)

        ' Preset to Cancel so that closing by the window or cmdCancel reports Cancel and leaves
        ' ReturnedKeywordString untouched; only cmdOK switches this to OK.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Return MyBase.ShowDialog

    End Function

    ''' <summary>
    ''' Each comma-separated piece is trimmed and blank pieces are skipped. For example, "Tree, tree
    ''' ,,Sky" adds and checks "Tree", matches " tree " to that same item, skips the empty piece,
    ''' then adds "Sky". With CheckAll False, existing items keep their state and new ones are added
    ''' unchecked.
    ''' </summary>
    Private Sub GetKeyWordListFromString(ByVal KeyString As String, ByVal CheckAll As Boolean)
        Dim KeyList() As String = KeyString.Split(","c)
        For Each ItemString In KeyList
            If ItemString.Trim <> "" And ItemString.Trim <> "," Then
                Dim InList As Boolean = False
                For Each Item As String In Me.chlKeywords.Items
                    If Item.Equals(ItemString.Trim, StringComparison.OrdinalIgnoreCase) Then
                        InList = True
                        If CheckAll Then
                            Me.chlKeywords.SetItemChecked(Me.chlKeywords.Items.IndexOf(Item), True)
                            Exit For
                        Else
                            Exit For
                        End If
                    End If
                Next
                If Not InList Then
                    Me.chlKeywords.Items.Add(ItemString.Trim)
                    If CheckAll Then Me.chlKeywords.SetItemChecked(Me.chlKeywords.Items.IndexOf(ItemString.Trim), True)
                End If
            End If
        Next
    End Sub

    Private Sub DisplayKeywordList()

        Me.chlKeywords.Items.Clear()

        For Each Keyword In GL.ImageKeyWords
            Me.chlKeywords.Items.Add(Keyword)
        Next

        ' Only keywords not already in the list from GL.ImageKeyWords are appended, and they stay
        ' unchecked.
        Dim KeywordStringInImage As String = ASImages.GetConcatenatedKeyWordString
        If KeywordStringInImage.Length > 0 Then GetKeyWordListFromString(KeywordStringInImage, False)

    End Sub


    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        ' Checked items are joined in list order, so checking Tree and Sky gives "Tree, Sky", and
        ' checking nothing gives an empty string.
        ReturnedKeywordString = ""
        For Each Item As String In Me.chlKeywords.CheckedItems
            If ReturnedKeywordString.Length > 0 Then ReturnedKeywordString &= ", "
            ReturnedKeywordString &= Item
        Next

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click

        ' Trimming first keeps surrounding spaces out of the comma and duplicate checks. Commas
        ' are refused because GetKeyWordListFromString splits on them.
        Me.txtKeyword.Text = Me.txtKeyword.Text.Trim
        If Me.txtKeyword.Text.Contains(",") Then
            ASMessageBox("Keywords can not contain commas (,)", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        'If not already in list then add
        If Me.txtKeyword.Text.Length > 0 Then
            For Each Item As String In Me.chlKeywords.Items
                If Item.Equals(Me.txtKeyword.Text, StringComparison.OrdinalIgnoreCase) Then
                    ASMessageBox("This keyword is already in the list below.", "Ancestral Sources", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, Nothing)
                    Exit Sub
                End If
            Next
            'Not found, so add and check
            Me.chlKeywords.Items.Add(Me.txtKeyword.Text, True)
            Me.txtKeyword.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' A box holding only spaces still enables cmdAdd, but cmdAdd then trims it to nothing and adds
    ''' no keyword.
    ''' </summary>
    Private Sub txtKeyword_TextChanged(sender As Object, e As EventArgs) Handles txtKeyword.TextChanged
        If Me.txtKeyword.Text = "" Then
            Me.cmdAdd.Enabled = False
        Else
            Me.cmdAdd.Enabled = True
        End If
    End Sub

    Private Sub frmImageKeywords_Load(sender As Object, e As EventArgs) Handles Me.Load
        AddDpiHandler(Me, "frmImageKeywords_DpiChangedBeforeParent", "DpiChangedBeforeParent", Me)
    End Sub

    Private Sub frmImageKeywords_DpiChangedBeforeParent(sender As Object, e As EventArgs)
    End Sub

    Private Sub frmImageKeywords_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MoveFormToCentre(Me, ImageForm)
    End Sub
End Class
