Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinGrid

Partial Class frmGroup
    Inherits Dashboard.frmRecordCardBase

#Region "Tabs"

    ''' <summary>
    ''' Tabs other than Details and Notes show records keyed to a stored group, so a new group is
    ''' saved first; answering No keeps the current tab.
    ''' </summary>
    Private Sub TabControl1_SelectedTabChanging(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangingEventArgs) Handles TabControl1.SelectedTabChanging
        If tblGroup Is Nothing OrElse Exists Then Exit Sub
        Select Case e.Tab.Key
            Case "Details", "Notes", "CurrentMembers", "Leavers"
            Case Else
                If Not CoreFunctions.Question("You need to save the Group before you can switch to this tab. Would you like to save?", "Group") Then
                    e.Cancel = True
                    Exit Sub
                End If
                UpdateData()
                Dim sErrorMessage As String = ValidateData()
                If sErrorMessage <> "" Then
                    CoreFunctions.ShowErrorMessage(sErrorMessage, "Group")
                    e.Cancel = True
                ElseIf Not UpdateOK() Then
                    e.Cancel = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Each tab shows its own ribbon tabs and hides the others'; its contents load on the first
    ''' visit.
    ''' </summary>
    Private Sub TabControl1_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles TabControl1.SelectedTabChanged

        If tblGroup Is Nothing Then Exit Sub

        HideRibbonTab("Notes", "Home")
        HideRibbonTab("DataNotes", "Home")
        HideRibbonTab("Correspondence", "Home")
        HideRibbonTab("HireLoan", "Home")
        HideRibbonTab("Schedule", "Home")

        Select Case e.Tab.Key
            Case "CurrentMembers", "Leavers"
                LoadMembers()
            Case "Schedule"
                If Not ScheduleDisplayed Then
                    If TortenixSchedule Is Nothing Then
                        TortenixSchedule = New Global.Tortenix.Dashboard.TortenixSchedule With {.Dock = DockStyle.Fill}
                        tabSchedule.Controls.Add(TortenixSchedule)
                        TortenixSchedule.BuildRibbon(AddRibbonTab("Schedule", "Schedule", False), "G")
                    End If
                    TortenixSchedule.Display(m_FunctionKey, "G", tblGroup.GroupId, tblGroup.Funding, Guid.Empty, Guid.Empty, tblGroup.tblContact.ContactName,
                                             New dRequestSaveCallBack(AddressOf RequestSaveCallBack),
                                             New dModifiedCallBack(AddressOf ModifiedCallBack),
                                             New dShowPopupMenu(AddressOf ShowPopupMenu),
                                             New dDisplayActionInProgress(AddressOf DisplayActionInProgress))
                    ScheduleDisplayed = True
                End If
                ShowRibbonTab("Schedule", True)
            Case "Notes"
                ShowRibbonTab("Notes", True)
                ShowRibbonTab("DataNotes", False)
            Case "Correspondence"
                If Not ContactActivitiesDisplayed Then
                    TortenixCustomerNotes1.Display(m_FunctionKey, tblGroup.GroupId, New dShowPopupMenu(AddressOf ShowPopupMenu))
                    ContactActivitiesDisplayed = True
                End If
                ShowRibbonTab("Correspondence", True)
            Case "HireLoan"
                If Not HireDetailsDisplayed Then
                    TortenixResourceHireLoan1.Display(m_FunctionKey, tblGroup.tblContact, "G")
                    HireDetailsDisplayed = True
                End If
                ShowRibbonTab("HireLoan", True)
        End Select

    End Sub

#End Region

#Region "Details"

    Private Sub chkChargeable_CheckedChanged(sender As Object, e As EventArgs) Handles chkChargeable.CheckedChanged
        SetChargeableLayout()
        If tblGroup IsNot Nothing Then Modified = True
    End Sub

    ''' <summary>
    ''' Telephone and fax numbers take digits, spaces and a leading "+" only; any other printable
    ''' key is dropped in KeyPress. Keys that raise no KeyPress (arrows, Delete) still work.
    ''' </summary>
    Private Sub txtTelNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTelNo.KeyDown, txtFaxNo.KeyDown
        Select Case e.KeyCode
            Case Keys.D0 To Keys.D9
                ' Shifted digits are symbols, not numbers.
                NumberEntered = Not e.Shift
            Case Keys.NumPad0 To Keys.NumPad9, Keys.Space, Keys.Back, Keys.Add
                NumberEntered = True
            Case Keys.Oemplus
                ' Shift and "=" gives "+".
                NumberEntered = e.Shift
            Case Else
                NumberEntered = False
        End Select
    End Sub

    Private Sub txtTelNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTelNo.KeyPress, txtFaxNo.KeyPress
        If Not NumberEntered Then e.Handled = True
    End Sub

    Private Sub txtTelNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTelNo.Validating
        If Not CoreFunctions.ValidHomeTelNoCheck(txtTelNo.Text) Then e.Cancel = True
    End Sub

    Private Sub txtFaxNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFaxNo.Validating
        If Not CoreFunctions.ValidFaxNoCheck(txtFaxNo.Text) Then e.Cancel = True
    End Sub

#End Region

#Region "Current members"

    ''' <summary>
    ''' A changed charge, remission or sponsor on a billing period carries forward to the member's
    ''' later periods that are not yet invoiced; a changed coach route clears its stop.
    ''' </summary>
    Private Sub dgMembers_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles dgMembers.AfterCellUpdate

        If TypeOf e.Cell.Row.ListObject Is tblGroupMemberBillingPeriod Then
            Dim tblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod = CType(e.Cell.Row.ListObject, tblGroupMemberBillingPeriod)
            Select Case e.Cell.Column.Key
                Case "Remission"
                    tblGroupMemberBillingPeriod.RemissionDsc = If(tblGroupMemberBillingPeriod.Remission.HasValue, cbxRemission.Text, Nothing)
                Case "Sponsor"
                    tblGroupMemberBillingPeriod.SponsorDsc = If(tblGroupMemberBillingPeriod.Sponsor.HasValue, cbxSponsor.Text, Nothing)
            End Select
            Select Case e.Cell.Column.Key
                Case "ActivityRate", "Remission", "Sponsor", "PayerName"
                    Dim tblGroupMember As tblGroupMember = CType(e.Cell.Row.ParentRow.ListObject, tblGroupMember)
                    Using proxy As New Group(Common.ConnectionKey)
                        proxy.CheckGroupDetail(GetBillingType(tblGroupMember.BillingType), tblGroupMember, tblGroupMemberBillingPeriod, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                    End Using
                    e.Cell.Row.ParentRow.Refresh()
            End Select
        ElseIf TypeOf e.Cell.Row.ListObject Is tblGroupMember Then
            If e.Cell.Column.Key = "CoachRoute" Then
                CType(e.Cell.Row.ListObject, tblGroupMember).CoachRouteStop = Nothing
                LookupCoachRouteStops(CType(e.Cell.Row.ListObject, tblGroupMember))
                e.Cell.Row.Refresh()
            End If
        End If

        Modified = True

    End Sub

    ''' <summary>
    ''' The stop list follows the coach route of the member now active.
    ''' </summary>
    Private Sub dgMembers_AfterRowActivate(sender As Object, e As EventArgs) Handles dgMembers.AfterRowActivate
        Dim tblGroupMember As tblGroupMember = ActiveMember(dgMembers)
        If tblGroupMember Is Nothing Then Exit Sub
        LookupCoachRouteStops(tblGroupMember)
    End Sub

    Private Sub LookupCoachRouteStops(ByVal tblGroupMember As tblGroupMember)
        If tblGroupMember.CoachRoute.HasValue Then
            ComboLookup.LookupCoachRouteStop(cbxCoachRouteStop, tblGroupMember.CoachRoute.Value, True)
        Else
            ComboLookup.LookupCoachRouteStop(cbxCoachRouteStop, Guid.Empty, True)
        End If
    End Sub

    ''' <summary>
    ''' The payer button of a billing period picks another payer for it; the payer then carries
    ''' forward to the member's later periods.
    ''' </summary>
    Private Sub dgMembers_ClickCellButton(sender As Object, e As CellEventArgs) Handles dgMembers.ClickCellButton
        If e.Cell.Column.Key <> "PayerName" OrElse Not TypeOf e.Cell.Row.ListObject Is tblGroupMemberBillingPeriod Then Exit Sub

        Dim tblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod = CType(e.Cell.Row.ListObject, tblGroupMemberBillingPeriod)
        ' An invoiced period keeps its payer.
        If tblGroupMemberBillingPeriod.Status = "I" OrElse tblGroupMemberBillingPeriod.Status = "L" Then
            CoreFunctions.ShowErrorMessage("This period has been invoiced, its payer cannot be changed", "Group")
            Exit Sub
        End If

        Dim Searchfrm As New frmSearch
        AddHandler Searchfrm.SearchCompleted,
            Sub(PupilLKItem As dtoPupilLookup, PupilPayerLKItem As dtoDebtorLookup)
                If PupilPayerLKItem Is Nothing Then Exit Sub
                tblGroupMemberBillingPeriod.Debtor = PupilPayerLKItem.ID
                If PupilPayerLKItem.Individual Then
                    tblGroupMemberBillingPeriod.PayerName = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
                Else
                    tblGroupMemberBillingPeriod.PayerName = PupilPayerLKItem.ContactName
                End If
                Dim tblGroupMember As tblGroupMember = CType(e.Cell.Row.ParentRow.ListObject, tblGroupMember)
                Using proxy As New Group(Common.ConnectionKey)
                    proxy.CheckGroupDetail(GetBillingType(tblGroupMember.BillingType), tblGroupMember, tblGroupMemberBillingPeriod, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                End Using
                e.Cell.Row.ParentRow.Refresh()
                Modified = True
            End Sub
        Searchfrm.Display(frmSearch.SearchType.PupilPayer, False, False)
    End Sub

    Private Sub dgMembers_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles dgMembers.DoubleClickRow
        ' Billing period rows open nothing; a member row opens the pupil.
        If e.Row Is Nothing OrElse Not TypeOf e.Row.ListObject Is tblGroupMember Then Exit Sub
        e.Row.Activate()
        ViewMember(dgMembers)
    End Sub

    ''' <summary>
    ''' A waiting list entry dragged onto the members grid joins the group.
    ''' </summary>
    Private Sub dgMembers_DragOver(sender As Object, e As DragEventArgs) Handles dgMembers.DragOver
        If e.Data.GetDataPresent(GetType(Global.Tortenix.DataObject.Models.tblGroupWaitingList)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub dgMembers_DragDrop(sender As Object, e As DragEventArgs) Handles dgMembers.DragDrop
        draggingObject = False
        If Not e.Data.GetDataPresent(GetType(Global.Tortenix.DataObject.Models.tblGroupWaitingList)) Then Exit Sub
        AddMemberFromWaitingList(CType(e.Data.GetData(GetType(Global.Tortenix.DataObject.Models.tblGroupWaitingList)), Global.Tortenix.DataObject.Models.tblGroupWaitingList))
    End Sub

    ''' <summary>
    ''' A right click activates the row under the pointer and opens the members menu.
    ''' </summary>
    Private Sub dgMembers_MouseClick(sender As Object, e As MouseEventArgs) Handles dgMembers.MouseClick
        If e.Button <> MouseButtons.Right Then Exit Sub
        ActivateRowAt(dgMembers, e.Location)
        tbCurrentMembers.ShowPopup("PopupMenuCurrentMembers")
    End Sub

    Private Sub ActivateRowAt(ByVal Grid As UltraGrid, ByVal Location As Point)
        Dim element As Infragistics.Win.UIElement = Grid.DisplayLayout.UIElement.ElementFromPoint(Location)
        If element Is Nothing Then Exit Sub
        Dim aRow As UltraGridRow = CType(element.GetContext(GetType(UltraGridRow)), UltraGridRow)
        If aRow IsNot Nothing Then aRow.Activate()
    End Sub

#End Region

#Region "Waiting list"

    ''' <summary>
    ''' Dragging with the left button held starts moving the active waiting list entry.
    ''' </summary>
    Private Sub dgWaitingList_MouseMove(sender As Object, e As MouseEventArgs) Handles dgWaitingList.MouseMove
        If e.Button <> MouseButtons.Left Then
            draggingObject = False
            Exit Sub
        End If
        If draggingObject Then Exit Sub
        If dgWaitingList.ActiveRow Is Nothing OrElse Not TypeOf dgWaitingList.ActiveRow.ListObject Is Global.Tortenix.DataObject.Models.tblGroupWaitingList Then Exit Sub
        draggingObject = True
        dgWaitingList.DoDragDrop(dgWaitingList.ActiveRow.ListObject, DragDropEffects.Copy)
        draggingObject = False
    End Sub

#End Region

#Region "Leavers"

    ''' <summary>
    ''' A finish date before the member started is refused.
    ''' </summary>
    Private Sub dgLeavers_BeforeCellUpdate(sender As Object, e As BeforeCellUpdateEventArgs) Handles dgLeavers.BeforeCellUpdate
        If e.Cell.Column.Key <> "FinishDate" OrElse Not TypeOf e.Cell.Row.ListObject Is tblGroupMember Then Exit Sub
        If e.NewValue Is Nothing OrElse IsDBNull(e.NewValue) Then Exit Sub
        If CDate(e.NewValue) < CType(e.Cell.Row.ListObject, tblGroupMember).StartDate Then
            CoreFunctions.ShowErrorMessage("The finish date cannot be before the start date", "Group")
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' A changed leave reason takes its description; a changed finish date rechecks the member's
    ''' billing periods.
    ''' </summary>
    Private Sub dgLeavers_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles dgLeavers.AfterCellUpdate
        If Not TypeOf e.Cell.Row.ListObject Is tblGroupMember Then Exit Sub
        Dim tblGroupMember As tblGroupMember = CType(e.Cell.Row.ListObject, tblGroupMember)
        Select Case e.Cell.Column.Key
            Case "LeaveReason"
                tblGroupMember.LeaveReasonDsc = cbxLeaveReason.Text
            Case "FinishDate"
                If tblGroup.Chargeable Then
                    Using proxy As New Group(Common.ConnectionKey)
                        proxy.CheckGroupDetail(GetBillingType(tblGroupMember.BillingType), tblGroupMember)
                    End Using
                End If
        End Select
        e.Cell.Row.Refresh()
        Modified = True
    End Sub

    ''' <summary>
    ''' The leavers grid shows only members whose finish date has passed.
    ''' </summary>
    Private Sub dgLeavers_FilterRow(sender As Object, e As FilterRowEventArgs) Handles dgLeavers.FilterRow
        If TypeOf e.Row.ListObject Is tblGroupMember Then
            e.RowFilteredOut = IsCurrentMember(CType(e.Row.ListObject, tblGroupMember))
        End If
    End Sub

    Private Sub dgLeavers_MouseClick(sender As Object, e As MouseEventArgs) Handles dgLeavers.MouseClick
        If e.Button <> MouseButtons.Right Then Exit Sub
        ActivateRowAt(dgLeavers, e.Location)
        tbLeavers.ShowPopup("PopupMenuLeavers")
    End Sub

#End Region

End Class
