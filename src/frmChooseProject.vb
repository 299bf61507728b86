' Shows the project folders found under a root folder and hands back the chosen project's GEDCOM
' path in ReturnedProjectGEDCOMFile before closing. On load the form is styled and then the list
' is filled. The root comes from the stored option or, if that is blank, from the Documents
' "Family Historian Projects" folder. When no root exists the list stays empty. OK, a double-click
' on the list or Browse set the returned path, while Cancel closes without setting it.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO.FileSystem

Public Class frmChooseProject

    ''' <summary>
    ''' Read once when the form is created; DisplayProjectList may replace a blank value with the
    ''' default folder.
    ''' </summary>
    Private projectfolder As String = Opt.GetStringValue("FH Root Value", "00").Trim

    Private Structure strucProjectList
        Dim Text As String
        Dim GedcomPath As String
        ''' <summary>
        ''' The list box shows this text while the item still carries its GEDCOM path.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Structure

    Private Sub frmChooseProject_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetColours()
        SetFormFont(Me, ASFont, False)
        SetIcon(Me)
        DisplayProjectList()

    End Sub

    Private Sub SetColours()

        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub DisplayProjectList()

        Dim strAProject As String
        Dim stuProjectItemToAdd As strucProjectList

        lstProjects.Items.Clear()

        If projectfolder = "" Then
            If DirectoryExists(Opt.GetUserDocumentsPath() + "\Family Historian Projects") Then
                projectfolder = Opt.GetUserDocumentsPath() + "\Family Historian Projects"
            Else
                Exit Sub
            End If
        ElseIf Not DirectoryExists(projectfolder) Then
            Exit Sub
        End If

        ' One structure variable is reused for every folder; because it is a value type, each
        ' Items.Add stores its own copy.
        stuProjectItemToAdd.Text = ""
        stuProjectItemToAdd.GedcomPath = ""

        For Each strAProject In GetDirectories(projectfolder)
            ' Fills both fields by reference, and the folder is listed only when Text comes back
            ' non-empty.
            FolderCheckIfProject(strAProject, stuProjectItemToAdd.Text, stuProjectItemToAdd.GedcomPath)
            If stuProjectItemToAdd.Text <> "" Then
                lstProjects.Items.Add(stuProjectItemToAdd)
            End If
        Next

    End Sub

    Private Sub lstProjects_DoubleClick(sender As Object, e As EventArgs) Handles lstProjects.DoubleClick
        cmdOK_Click(sender, e)
    End Sub

    Private Sub lstProjects_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProjects.SelectedIndexChanged

        If lstProjects.SelectedIndex > -1 Then
            cmdOK.Enabled = True
        Else
            cmdOK.Enabled = False
        End If

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        Dim stuProjectItem As strucProjectList
        Dim objSelected As Object

        If lstProjects.SelectedIndex > -1 Then
            objSelected = lstProjects.SelectedItem
            ' Converts the selected object back to the structure to read its path.
            stuProjectItem = objSelected
            ReturnedProjectGEDCOMFile = stuProjectItem.GedcomPath
            Me.Close()
        End If

    End Sub

    Private Sub cmdBrowse_Click(sender As Object, e As EventArgs) Handles cmdBrowse.Click

        Dim strProject As String

        strProject = FileChoose(True)

        ' An empty result means nothing was chosen, so the dialog stays open.
        If strProject = "" Then
            Exit Sub
        Else
            ReturnedProjectGEDCOMFile = strProject
            Me.Close()
        End If

    End Sub

    Private Sub frmChooseProject_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MoveFormToCentre(Me, frmMain)
        MoveMouseOverDefaultButtonIfRequired(Me)
    End Sub

End Class
