''' <summary>
''' Picks a folder under a root folder. The tree starts at the root, opens at the start folder and
''' reads each folder's subfolders only when it is expanded. SelectedFolder stays "" unless OK is
''' pressed.
''' </summary>
Public Class FrmFolderViewer
    Public SelectedFolder As String = ""
    Private RootFolder As String = ""
    Private StartFolder As String = ""

    Public Overloads Function ShowDialog(ByVal Root As String, ByVal Start As String, ByVal Description As String) As DialogResult
        RootFolder = Root
        StartFolder = Start
        LabDescription.Text = Description
        Return MyBase.ShowDialog()
    End Function

    Private Sub FrmFolderViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetAllControlsVisibleAndRecord(Me)
        SetAllControlsInvisibleAgain(Me)
        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
        DisplayFolders()
    End Sub

    Private Sub SetColours()
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
    End Sub

    ''' <summary>
    ''' The root node shows the full root path. The start folder is reached by matching its path
    ''' below the root one folder at a time, ignoring case; a start folder outside the root leaves
    ''' the root selected.
    ''' </summary>
    Private Sub DisplayFolders()
        tvFolders.Nodes.Clear()
        Dim RootNode As TreeNode = AddFolderNode(tvFolders.Nodes, RootFolder)
        RootNode.Text = RootFolder
        Dim CurrentNode As TreeNode = RootNode
        If StartFolder.StartsWith(RootFolder, StringComparison.OrdinalIgnoreCase) Then
            For Each FolderName As String In StartFolder.Substring(RootFolder.Length).Split(New Char() {"\"c, "/"c}, StringSplitOptions.RemoveEmptyEntries)
                FillSubFolders(CurrentNode)
                Dim FoundNode As TreeNode = Nothing
                For Each ChildNode As TreeNode In CurrentNode.Nodes
                    If String.Compare(ChildNode.Text, FolderName, True) = 0 Then FoundNode = ChildNode
                Next
                If FoundNode Is Nothing Then Exit For
                CurrentNode.Expand()
                CurrentNode = FoundNode
            Next
        End If
        tvFolders.SelectedNode = CurrentNode
        CurrentNode.EnsureVisible()
    End Sub

    ''' <summary>
    ''' The folder path is kept in the Tag. A folder with subfolders gets an empty placeholder child,
    ''' which shows the expand sign until the subfolders are read.
    ''' </summary>
    Private Function AddFolderNode(ByVal Nodes As TreeNodeCollection, ByVal FolderPath As String) As TreeNode
        Dim NewNode As TreeNode = Nodes.Add(IO.Path.GetFileName(FolderPath))
        NewNode.Tag = FolderPath
        Try
            If IO.Directory.EnumerateDirectories(FolderPath).Any Then NewNode.Nodes.Add("")
        Catch ex As Exception
        End Try
        Return NewNode
    End Function

    ''' <summary>
    ''' Replaces the placeholder with the subfolders, sorted by name. A folder that cannot be read
    ''' is shown without subfolders.
    ''' </summary>
    Private Sub FillSubFolders(ByVal FolderNode As TreeNode)
        If FolderNode.Nodes.Count = 1 AndAlso FolderNode.Nodes(0).Tag Is Nothing Then
            FolderNode.Nodes.Clear()
            Dim SubFolders() As String = {}
            Try
                SubFolders = IO.Directory.GetDirectories(CStr(FolderNode.Tag))
            Catch ex As Exception
            End Try
            Array.Sort(SubFolders, StringComparer.OrdinalIgnoreCase)
            For Each SubFolder As String In SubFolders
                AddFolderNode(FolderNode.Nodes, SubFolder)
            Next
        End If
    End Sub

    Private Sub tvFolders_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles tvFolders.BeforeExpand
        FillSubFolders(e.Node)
    End Sub

    Private Sub tvFolders_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvFolders.AfterSelect
        cmdOK.Enabled = tvFolders.SelectedNode IsNot Nothing
    End Sub

    Private Sub tvFolders_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles tvFolders.NodeMouseDoubleClick
        ' Only a folder without subfolders is taken on double-click; others expand as usual.
        If e.Node.Nodes.Count = 0 Then cmdOK.PerformClick()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        SelectedFolder = CStr(tvFolders.SelectedNode.Tag)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub FrmFolderViewer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SetControlSizeToRight(PanMain, 3)
        SetControlSizeToRight(PanControls, 3)
        SetControlLocationBottomAligned(PanControls, 3)
        SetControlSizeToBottomBeforeOtherControl(PanMain, PanControls, 3)
        SetControlSizeToRight(LabDescription, 7)
        SetControlSizeToRight(tvFolders, 7)
        SetControlSizeToBottom(tvFolders, 7)
        PanButtonCentre.Left = CInt((PanControls.Width - PanButtonCentre.Width) / 2)
    End Sub

    Private Sub FrmFolderViewer_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        MoveFormToCentre(Me, Me.Owner)
        FrmFolderViewer_Resize(Nothing, Nothing)
        tvFolders.Focus()
    End Sub
End Class
