' Lets the user roll back unsaved record changes held in the shared NewRecordsToAdd list.
' DisplayLists fills two listboxes from that list: a left list of selectable individuals and
' changes, and a detailed right list with one entry per pending record. Picking left items runs
' SelectRecordsToDelete, which works out which dependent records must also go and prefixes their
' right-hand entries with "[Delete]". Pressing Delete removes every prefixed record, restores the
' main form's selection and closes. A saved option chooses between a narrow simple view and a
' wider advanced view that shows the detailed list.
#Region "Options"
Option Compare Binary
Option Explicit On
#End Region

#Region "Imports"
Imports System.Math
#End Region

Public Class FrmNewIndividualsDelete

#Region "Variables - Private"
    ''' <summary>
    ''' Last mouse position seen over either listbox, so the tooltip is only measured again when the
    ''' pointer has actually moved.
    ''' </summary>
    Private PrevMousePosition As Point
#End Region

#Region "Form Load"
    ''' <summary>
    ''' The view handlers are called directly with Nothing arguments to apply the saved view; each
    ''' one also writes the option back and resizes the form.
    ''' </summary>
    Private Sub FrmNewIndividualsDelete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddDpiHandler(Me, "Panels_DpiChangedAfterParent", "DpiChangedAfterParent", PanMain, PanExtras, PanButtons)
        Call SetAllControlsVisibleAndRecord(Me)
        Call SetAllControlsInvisibleAgain(Me)
        SetColours()
        Call SetFormFont(Me, ASFont, False)
        Call SetIcon(Me)
        If Opt.GetBooleanValue("NewIndividualsDeleteAdvancedView", "00") Then
            lnkAdvanced_LinkClicked(Nothing, Nothing)
        Else
            lnkSimple_LinkClicked(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Besides colouring the panels, this calls DisplayLists, so both listboxes are filled here,
    ''' once, while the form loads.
    ''' </summary>
    Private Sub SetColours()
        'This private sub is used to set the colours for various panels
        Me.BackColor = ColourSchemeCurrent.ColourForm
        PanMain.BackColor = ColourSchemeCurrent.ColourPanel
        PanExtras.BackColor = ColourSchemeCurrent.ColourPanel
        DisplayLists()
    End Sub

    Private Sub Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            Call cmdHelp_Click(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Each left-list item and each right-list item stores its NewRecordsToAdd index in Value.
    ''' Every record type handled below adds exactly one item to LstNewRecords, so a right-list
    ''' position equals the list index; SelectRecordsToDelete and cmdDelete_Click depend on that.
    ''' </summary>
    Private Sub DisplayLists()
        'Display list of individuals created (have been created so are unsaved, so can have their changes deleted by user)
        Dim LBItem As ModListboxFunctions.strucListbox
        If NewRecordsToAdd.Count > 0 Then
            For LBIndex = 0 To NewRecordsToAdd.Count - 1
                Select Case NewRecordsToAdd(LBIndex).RecordType
                    Case strucNewRecordsToAdd.EnumRecordType.RecFamily
                        LBItem.Data = "Create family record ID: " & NewRecordsToAdd(LBIndex).NewValue.ToString
                        LBItem.Value = LBIndex
                        LstNewRecords.Items.Add(LBItem)
                    Case strucNewRecordsToAdd.EnumRecordType.RecIndividual
                        LBItem.Data = "Individual: " & GL.NameForenamesSurnameID(NewRecordsToAdd(LBIndex).NewValue, False, "")
                        LBItem.Value = LBIndex
                        LstIndividuals.Items.Add(LBItem)
                        LBItem.Data = "Create individual record ID: " & NewRecordsToAdd(LBIndex).NewValue.ToString
                        LBItem.Value = LBIndex
                        LstNewRecords.Items.Add(LBItem)
                    Case strucNewRecordsToAdd.EnumRecordType.RecIndividualFamSorC
                        If NewRecordsToAdd(LBIndex).KeyWord = "FAMS" Then
                            LBItem.Data = "Create spouse link to family ID: " & NewRecordsToAdd(LBIndex).NewValue.ToString & " from individual ID: " & NewRecordsToAdd(LBIndex).NewSecondValue.ToString
                        Else
                            LBItem.Data = "Create child link to family ID: " & NewRecordsToAdd(LBIndex).NewValue.ToString & " from individual ID: " & NewRecordsToAdd(LBIndex).NewSecondValue.ToString
                        End If
                        LBItem.Value = LBIndex
                        LstNewRecords.Items.Add(LBItem)
                    Case strucNewRecordsToAdd.EnumRecordType.RecFamilyHUSBWIFECHILD
                        If NewRecordsToAdd(LBIndex).KeyWord = "HUSB" Then
                            LBItem.Data = "Create husband link to individual ID: " & NewRecordsToAdd(LBIndex).NewValue.ToString & " from family ID: " & NewRecordsToAdd(LBIndex).NewSecondValue.ToString
                        ElseIf NewRecordsToAdd(LBIndex).KeyWord = "WIFE" Then
                            LBItem.Data = "Create wife link to individual ID: " & NewRecordsToAdd(LBIndex).NewValue.ToString & " from family ID: " & NewRecordsToAdd(LBIndex).NewSecondValue.ToString
                        Else
                            LBItem.Data = "Create child link to individual ID: " & NewRecordsToAdd(LBIndex).NewValue.ToString & " from family ID: " & NewRecordsToAdd(LBIndex).NewSecondValue.ToString
                        End If
                        LBItem.Value = LBIndex
                        LstNewRecords.Items.Add(LBItem)
                    Case strucNewRecordsToAdd.EnumRecordType.RecIndividualGender
                        ' Gender and name changes are offered in the left list only when the
                        ' individual's ID does not begin with "X". Otherwise they can only be
                        ' removed through the cascade from their selected individual.
                        If NewRecordsToAdd(LBIndex).OriginalValue.StartsWith("X") = False Then
                            LBItem.Data = "Gender set to '" & NewRecordsToAdd(LBIndex).KeyWord & "' for individual " & GL.NameForenamesSurnameID(NewRecordsToAdd(LBIndex).NewValue, False, "")
                            LBItem.Value = LBIndex
                            LstIndividuals.Items.Add(LBItem)
                        End If
                        LBItem.Data = "Add gender '" & NewRecordsToAdd(LBIndex).KeyWord & "' to individual ID:" & NewRecordsToAdd(LBIndex).NewValue.ToString
                        LBItem.Value = LBIndex
                        LstNewRecords.Items.Add(LBItem)
                    Case strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange
                        ' When a name node already existed, the old name is shown; otherwise the
                        ' new keyword is shown.
                        If NewRecordsToAdd(LBIndex).OriginalNodeExisted Then
                            LBItem.Data = "Change name from '" & NewRecordsToAdd(LBIndex).OriginalNodeData & "' for Individual: " & GL.NameForenamesSurnameID(NewRecordsToAdd(LBIndex).NewValue, False, "")
                        Else
                            LBItem.Data = "Create name '" & NewRecordsToAdd(LBIndex).KeyWord & "' for individual ID:" & NewRecordsToAdd(LBIndex).NewValue.ToString
                        End If
                        LBItem.Value = LBIndex
                        If NewRecordsToAdd(LBIndex).OriginalValue.StartsWith("X") = False Then
                            LstIndividuals.Items.Add(LBItem)
                        End If
                        LstNewRecords.Items.Add(LBItem)
                    Case strucNewRecordsToAdd.EnumRecordType.RecIndividualCustomID
                        LBItem.Data = "Add custom ID '" & NewRecordsToAdd(LBIndex).KeyWord & "' to individual ID:" & NewRecordsToAdd(LBIndex).NewValue.ToString
                        LBItem.Value = LBIndex
                        LstNewRecords.Items.Add(LBItem)
                End Select
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The marks are recalculated from scratch on every selection change. Delete is enabled only
    ''' while at least one left item is selected.
    ''' </summary>
    Private Sub LstIndividuals_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstIndividuals.SelectedIndexChanged
        If LstIndividuals.SelectedItems.Count > 0 Then
            'Select the detail of the records to delete
            Call SelectRecordsToDelete()
            cmdDelete.Enabled = True
            LabAdvancedCaption.Text = "Detailed list of changes made to individual and family records. Changes to be rolled back based on selections made are indicated:"
        Else
            cmdDelete.Enabled = False
            LabAdvancedCaption.Text = "Detailed list of changes made to individual and family records:"
        End If
    End Sub

    ''' <summary>
    ''' Builds a flag array aligned with NewRecordsToAdd in four passes: the records the user
    ''' selected plus their dependents, then unsupported new families, then links to those families,
    ''' then the listbox marking.
    ''' </summary>
    Private Sub SelectRecordsToDelete()
        'Rather complicated logic to mark records to be deleted: start with the records selected for deletion by the user. Then, look at all other new records and delete any that were created as links to the original record(s). 
        'Do not include new individuals that are linked to a family included in the deletion list by other children or spouses, but do delete new families where originally only one parent record exists. 
        Dim aNewIndvString As ModListboxFunctions.strucListbox
        Dim TestNewIndvString As ModListboxFunctions.strucListbox
        Dim aNewRecord As strucNewRecordsToAdd
        ' Sized from the right-list count, which matches NewRecordsToAdd.Count while the
        ' one-item-per-record rule holds.
        Dim ToDeleteRecordsToAdd(LstNewRecords.Items.Count - 1) As Boolean
        For Each DelItem As Boolean In ToDeleteRecordsToAdd
            DelItem = False
        Next
        For Each Activitem In LstIndividuals.SelectedItems
            aNewIndvString = CType(Activitem, ModListboxFunctions.strucListbox)
            ' A selected gender or name change removes only that single record.
            If (NewRecordsToAdd(CInt(aNewIndvString.Value)).RecordType <> strucNewRecordsToAdd.EnumRecordType.RecIndividual) Then
                ToDeleteRecordsToAdd(CInt(aNewIndvString.Value)) = True
            Else
                'Check for a child or spouse link to an individual and undo
                For NewRecordsToAddCounter = NewRecordsToAdd.Count - 1 To 0 Step -1
                    ' The scan skips records that are already marked. A selected new individual
                    ' marks every record tied to its OriginalValue.
                    If ToDeleteRecordsToAdd(NewRecordsToAddCounter) = False Then
                        aNewRecord = NewRecordsToAdd(NewRecordsToAddCounter)
                        Select Case aNewRecord.RecordType
                            ' The individual's own RecIndividual record matches here too, since it
                            ' shares its own OriginalValue.
                            Case strucNewRecordsToAdd.EnumRecordType.RecIndividual, strucNewRecordsToAdd.EnumRecordType.RecFamilyHUSBWIFECHILD, strucNewRecordsToAdd.EnumRecordType.RecIndividualGender, strucNewRecordsToAdd.EnumRecordType.RecIndividualNameChange, strucNewRecordsToAdd.EnumRecordType.RecIndividualCustomID
                                'In these cases, if the original record created the link from a family record, then delete
                                If aNewRecord.OriginalValue = NewRecordsToAdd(CInt(aNewIndvString.Value)).OriginalValue Then
                                    ToDeleteRecordsToAdd(NewRecordsToAddCounter) = True
                                End If
                            ' Spouse/child link records keep the individual ID in
                            ' OriginalSecondValue and the family ID in OriginalValue, hence the
                            ' different field.
                            Case strucNewRecordsToAdd.EnumRecordType.RecIndividualFamSorC
                                'In this case, if the original individual record created the link from a family record, then delete
                                If aNewRecord.OriginalSecondValue = NewRecordsToAdd(CInt(aNewIndvString.Value)).OriginalValue Then
                                    ToDeleteRecordsToAdd(NewRecordsToAddCounter) = True
                                End If
                        End Select
                    End If
                Next
            End If
        Next

        'Now include any new families where the person to be deleted is the last existing parent
        For NewRecordsToAddCounter = NewRecordsToAdd.Count - 1 To 0 Step -1
            ' This pass checks every new family, not just those touched by the selection. A family
            ' stays only if some link ties it to a new individual whose ID begins with "X" and
            ' whose RecIndividual record is still unmarked.
            If NewRecordsToAdd(NewRecordsToAddCounter).RecordType = strucNewRecordsToAdd.EnumRecordType.RecFamily Then
                Dim FamExistsAfterDelete = False
                For Each TestNewRecord As strucNewRecordsToAdd In NewRecordsToAdd
                    If TestNewRecord.RecordType = strucNewRecordsToAdd.EnumRecordType.RecFamilyHUSBWIFECHILD Then
                        ' Husband/wife/child links hold the family in OriginalSecondValue and the
                        ' individual in OriginalValue. For example, a family "XF1" linked as HUSB
                        ' to "XI2" survives if XI2's record is unmarked.
                        If TestNewRecord.OriginalSecondValue = NewRecordsToAdd(NewRecordsToAddCounter).OriginalValue Then
                            If TestNewRecord.OriginalValue.StartsWith("X") AndAlso NewIndividualorFamilyExists(TestNewRecord.OriginalValue, ToDeleteRecordsToAdd, strucNewRecordsToAdd.EnumRecordType.RecIndividual) Then
                                'Parent record still exists, don't rollback
                                FamExistsAfterDelete = True
                                Exit For
                            End If
                        End If
                    ElseIf TestNewRecord.RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividualFamSorC Then
                        ' Spouse/child links are the reverse: the family is in OriginalValue and
                        ' the individual is in OriginalSecondValue.
                        If TestNewRecord.OriginalValue = NewRecordsToAdd(NewRecordsToAddCounter).OriginalValue Then
                            If TestNewRecord.OriginalSecondValue.StartsWith("X") AndAlso NewIndividualorFamilyExists(TestNewRecord.OriginalSecondValue, ToDeleteRecordsToAdd, strucNewRecordsToAdd.EnumRecordType.RecIndividual) Then
                                FamExistsAfterDelete = True
                                Exit For
                            End If
                        End If
                    End If
                Next
                ' No surviving new member was found, so the new family record itself is rolled
                ' back.
                If Not FamExistsAfterDelete Then ToDeleteRecordsToAdd(NewRecordsToAddCounter) = True
            End If
        Next

        'Now include all new records linked to new individuals or families that are deleted
        For NewRecordsToAddCounter = NewRecordsToAdd.Count - 1 To 0 Step -1
            ' Marks any remaining link whose family ID begins with "X" but no longer has an
            ' unmarked RecFamily record, so no link is left pointing at a removed family.
            If ToDeleteRecordsToAdd(NewRecordsToAddCounter) = False Then
                If NewRecordsToAdd(NewRecordsToAddCounter).RecordType = strucNewRecordsToAdd.EnumRecordType.RecFamilyHUSBWIFECHILD Then
                    If NewRecordsToAdd(NewRecordsToAddCounter).OriginalSecondValue.StartsWith("X") AndAlso Not NewIndividualorFamilyExists(NewRecordsToAdd(NewRecordsToAddCounter).OriginalSecondValue, ToDeleteRecordsToAdd, strucNewRecordsToAdd.EnumRecordType.RecFamily) Then
                        ToDeleteRecordsToAdd(NewRecordsToAddCounter) = True
                    End If
                ElseIf NewRecordsToAdd(NewRecordsToAddCounter).RecordType = strucNewRecordsToAdd.EnumRecordType.RecIndividualFamSorC Then
                    If NewRecordsToAdd(NewRecordsToAddCounter).OriginalValue.StartsWith("X") AndAlso Not NewIndividualorFamilyExists(NewRecordsToAdd(NewRecordsToAddCounter).OriginalValue, ToDeleteRecordsToAdd, strucNewRecordsToAdd.EnumRecordType.RecFamily) Then
                        ToDeleteRecordsToAdd(NewRecordsToAddCounter) = True
                    End If
                End If
            End If
        Next

        'Finally, mark the records to be deleted in the listbox display
        For LBCounter = 0 To LstNewRecords.Items.Count - 1
            'TestNewIndvString is the new listbox item being tested
            TestNewIndvString = CType(LstNewRecords.Items.Item(LBCounter), ModListboxFunctions.strucListbox)
            ' Adding the prefix only when it is absent, and stripping it otherwise, keeps repeated
            ' recalculations from stacking or losing marks.
            If ToDeleteRecordsToAdd(LBCounter) Then
                If TestNewIndvString.Data.StartsWith("[Delete]") = False Then
                    TestNewIndvString.Data = "[Delete]" & TestNewIndvString.Data
                    ' The item is a structure copy, so the changed value must be written back into
                    ' Items for the list to change.
                    LstNewRecords.Items(LBCounter) = TestNewIndvString
                End If
            Else
                If TestNewIndvString.Data.StartsWith("[Delete]") Then
                    ' 8 is the length of "[Delete]", so "[Delete]Add gender..." becomes "Add
                    ' gender...".
                    TestNewIndvString.Data = TestNewIndvString.Data.Substring(8, TestNewIndvString.Data.Length - 8)
                    LstNewRecords.Items(LBCounter) = TestNewIndvString
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True when some record of type RecType has OriginalValue equal to ID and is not
    ''' flagged in DeletedRecords. It is used to ask whether a new individual or family will survive
    ''' the rollback.
    ''' </summary>
    Private Function NewIndividualorFamilyExists(ID As String, ByRef DeletedRecords() As Boolean, RecType As strucNewRecordsToAdd.EnumRecordType)
        Dim FamilyExists As Boolean = False
        For Each TestNewIndv As strucNewRecordsToAdd In NewRecordsToAdd
            ' IndexOf finds the record's position so the matching flag can be read from the array
            ' aligned with NewRecordsToAdd.
            If TestNewIndv.RecordType = RecType AndAlso TestNewIndv.OriginalValue = ID AndAlso DeletedRecords(NewRecordsToAdd.IndexOf(TestNewIndv)) = False Then
                FamilyExists = True
                Exit For
            End If
        Next
        Return FamilyExists
    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        'Step through list to delete to capture index of records to delete
        Dim aNewIndvString As ModListboxFunctions.strucListbox
        ' Captured before removal, because deleting records can leave the main form with no valid
        ' selection.
        Dim ActiveIndividual As Long = frmMain.SelectedIndividual
        ' Walking backwards means RemoveAt only shifts entries that have already been visited, so
        ' LBCounter still lines up with the unchanged listbox.
        For LBCounter = NewRecordsToAdd.Count - 1 To 0 Step -1
            aNewIndvString = CType(LstNewRecords.Items.Item(LBCounter), ModListboxFunctions.strucListbox)
            If aNewIndvString.Data.StartsWith("[Delete]") Then
                ' The module routine is called while the entry is still in the list, so LBCounter
                ' still refers to it; the list entry is removed afterwards.
                Call modNewRecords.DeleteNewRecordToAdd(LBCounter)
                NewRecordsToAdd.RemoveAt(LBCounter)
            End If
        Next

        'Update selected individuals and set to -1
        If ActiveIndividual <> -1 Then
            ' Reselects the same individual by value. If it was rolled back and is no longer
            ' found, SelectedIndividual becomes -1, which triggers the fallback below.
            frmMain.lstAllIndividuals.SelectedIndex = CInt(ModListboxFunctions.ListboxFindValue(frmMain.lstAllIndividuals, ActiveIndividual))
            If frmMain.SelectedIndividual = -1 Then ActiveIndividual = -1
        End If

        ' Falls back to the focus individual if there is one, and otherwise clears the main list
        ' selection.
        If ActiveIndividual = -1 And frmMain.FocusIndividual <> -1 Then
            frmMain.lstAllIndividuals.SelectedIndex = CInt(ModListboxFunctions.ListboxFindValue(frmMain.lstAllIndividuals, frmMain.FocusIndividual))
        ElseIf ActiveIndividual = -1 Then
            frmMain.lstAllIndividuals.SelectedIndex = -1
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' The advanced view hides its own link; SetFormSize reads that visibility to choose the wider
    ''' width.
    ''' </summary>
    Private Sub lnkAdvanced_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkAdvanced.LinkClicked
        lnkAdvanced.Visible = False
        ' Saves the choice so the next load of the form opens in the same view.
        Opt.SetBooleanValue("NewIndividualsDeleteAdvancedView", True, "00", True, True)
        SetFormSize()
    End Sub

    Private Sub lnkSimple_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSimple.LinkClicked
        lnkAdvanced.Visible = True
        Opt.SetBooleanValue("NewIndividualsDeleteAdvancedView", False, "00", True, True)
        SetFormSize()
    End Sub

    ''' <summary>
    ''' Shows an item's full text as a tooltip only when it is wider than the listbox, and clears
    ''' the tooltip otherwise.
    ''' </summary>
    Private Sub lstToolTips_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LstIndividuals.MouseMove, LstNewRecords.MouseMove
        If Not PrevMousePosition = e.Location Then
            Dim itmPoint As New System.Drawing.Point(e.X, e.Y)
            ' Both wired senders are listboxes; the fallback index of 1 covers other controls.
            ' Late binding is used on sender throughout.
            Dim itmIndex As Integer = If(TypeOf sender Is ListBox, sender.IndexFromPoint(itmPoint), 1)
            If itmIndex > -1 Then
                Dim temp As String
                If TypeOf sender Is ListBox Then temp = sender.Items(itmIndex).ToString() Else temp = sender.text
                Dim g As Drawing.Graphics = sender.CreateGraphics()
                ' The measured string width is compared with the client width; the Graphics object
                ' is disposed after measuring.
                If g.MeasureString(temp, sender.Font).Width > sender.ClientRectangle.Width Then
                    Me.aToolTip.SetToolTip(sender, temp)
                Else
                    Me.aToolTip.SetToolTip(sender, "")
                End If
                g.Dispose()
            End If
            PrevMousePosition = e.Location
        End If
    End Sub

    'This private sub is used to draw the listbox item changes coloured text for changes to be deleted on the right
    Private Sub LstNewRecords_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles LstNewRecords.DrawItem
        ' Owner-draws the detail list. Marked entries get highlight colours so they look selected,
        ' since real selection is always cleared.
        Dim ItemToDraw As ModListboxFunctions.strucListbox
        Dim ListBrush As Brush
        Me.LstNewRecords.DrawMode = DrawMode.OwnerDrawFixed
        e.DrawBackground()

        ItemToDraw = CType(LstNewRecords.Items(e.Index), ModListboxFunctions.strucListbox)
        ' Marked items get a filled highlight rectangle and highlight text; other items are drawn
        ' in normal control text colour.
        If ItemToDraw.Data.StartsWith("[Delete]") Then
            ListBrush = New SolidBrush(System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.HighlightText))
            Dim RectBrush As Brush
            RectBrush = New SolidBrush(System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Highlight))
            e.Graphics.FillRectangle(RectBrush, e.Bounds)
            RectBrush.Dispose()
        Else
            ListBrush = New SolidBrush(System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlText))
        End If

        e.Graphics.DrawString(CType(LstNewRecords.Items(e.Index), ModListboxFunctions.strucListbox).Data, e.Font, ListBrush, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
        ListBrush.Dispose()
        e.DrawFocusRectangle()
    End Sub

    Private Sub cmdHelp_Click(sender As Object, e As EventArgs) Handles cmdHelp.Click
        Call ShowHelp("160", HelpNavigator.Topic, True)
    End Sub

    ''' <summary>
    ''' Centred on the main form before resizing, so the width set by SetFormSize applies after the
    ''' form is positioned.
    ''' </summary>
    Private Sub FrmNewIndividualsDelete_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'Set the size of the form and centre on the screen
        MoveFormToCentre(Me, frmMain)
        Call SetFormSize()
    End Sub

    ''' <summary>
    ''' Added at load for the three panels, so a DPI change recalculates the width from the panels'
    ''' new sizes.
    ''' </summary>
    Private Sub Panels_DpiChangedAfterParent(sender As Object, e As EventArgs)
        Call SetFormSize()
    End Sub

    Private Sub FrmNewIndividualsDelete_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' Works with LstNewRecords_DrawItem: only "[Delete]" marks appear highlighted, never a user
    ''' click.
    ''' </summary>
    Private Sub LstNewRecords_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstNewRecords.SelectedIndexChanged
        'Stop the listbox from hghlighting anything, as we deal with selection of items to delete when they click on the left listbox
        If LstNewRecords.SelectedItems IsNot Nothing Then LstNewRecords.SelectedItems.Clear()
    End Sub

    ''' <summary>
    ''' The simple view ends the form at PanMain's right edge, and the advanced view at PanExtras'
    ''' right edge. Each adds twice PanMain.Left as margin; for example, Left 10 and Width 300 give
    ''' 330.
    ''' </summary>
    Private Sub SetFormSize()
        If lnkAdvanced.Visible Then
            Me.Width = PanMain.Left + PanMain.Width + PanMain.Left * 2
        Else
            Me.Width = PanExtras.Left + PanExtras.Width + PanMain.Left * 2
        End If
    End Sub

End Class
