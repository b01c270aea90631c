Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' Record card for subscriptions: the name, charge, billing type, ledger code and department, and
''' the current members and leavers, which load on the first visit to their tabs.
''' </summary>
Partial Public Class frmSubscription
    Inherits frmRecordCardBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Subscription"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupActivityRate(cbxDefaultActivityRate, "S", False)
        ComboLookup.LookupActivityRate(cbxActivityRate, "S", False)
        ComboLookup.LookupBillingType(cbxSubscriptionBillingType, "ATM")
        ComboLookup.LookupLedgerCode(cbxLedgerCode)
        ComboLookup.LookupDepartment(cbxDepartment)
        ComboLookup.LookupLeaveReason(cbxLeaveReason, False)
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseRemissions Then
            ComboLookup.LookupRemission(cbxRemission)
            ComboLookup.LookupRemission(cbxPayerRemission)
        End If
        lblDepartment.Visible = ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseDepartment
        cbxDepartment.Visible = ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseDepartment

        'Prepare the communications menu items
        DefineCommunicationAndExtractMenuItems("{Name}", "Subscriptions", Common.PluginDefinition.GetCommunicationInfo("tblSubscription"))

        Me.ActiveControl = txtSubscriptionName
    End Sub

#Region "Display and update"

    ''' <summary>
    ''' Guid.Empty opens a blank new subscription. Returns the ID of the subscription now shown, or
    ''' Guid.Empty when loading failed.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As System.Guid) As System.Guid

        Me.txtSubscriptionName.Focus()
        Me.CurDisplayType = DisplayType

        If ID = Guid.Empty Then
            tblSubscription = New Tortenix.DataObject.Models.tblSubscription
            Me.Exists = False
        Else
            Try
                SyncLookupView(ID)
                Using proxy As New Subscription(Common.ConnectionKey)
                    tblSubscription = proxy.GetSubscription(ID)
                End Using
                Me.Exists = True
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "Subscription")
                Return Nothing
            End Try
        End If

        If tblSubscription Is Nothing Then
            tblSubscription = New Tortenix.DataObject.Models.tblSubscription
            Me.Exists = False
        End If

        MembersLoaded = False
        LeaversLoaded = False

        ID = tblSubscription.SubscriptionId
        Me.RecordCardDTO = tblSubscription

        DisplayData()

        Return ID

    End Function

    Private Sub DisplayData()

        SuspendMenu()

        With tblSubscription
            txtSubscriptionName.Text = .Name
            cbxDefaultActivityRate.Value = .ActivityRate
            cbxSubscriptionBillingType.Value = .BillingType
            cbxLedgerCode.Value = .LedgerCodeID
            cbxDepartment.Value = .Department
            chkCentreAttendance.Checked = .CentreAttendance
            chkGroupMembership.Checked = .GroupMembership
        End With

        bsCurrentMembers.DataSource = Nothing
        bsLeavers.DataSource = Nothing

        ResumeMenu()

        Modified = False

    End Sub

    Public Overrides Sub UpdateData()

        dgMembers.UpdateData()
        dgLeavers.UpdateData()

        With tblSubscription
            .Name = txtSubscriptionName.Text
            If TypeOf cbxDefaultActivityRate.Value Is Guid Then .ActivityRate = CType(cbxDefaultActivityRate.Value, Guid)
            If TypeOf cbxSubscriptionBillingType.Value Is Guid Then .BillingType = CType(cbxSubscriptionBillingType.Value, Guid)
            If TypeOf cbxLedgerCode.Value Is Guid Then .LedgerCodeID = CType(cbxLedgerCode.Value, Guid)
            If TypeOf cbxDepartment.Value Is Guid Then .Department = CType(cbxDepartment.Value, Guid)
            .CentreAttendance = chkCentreAttendance.Checked
            .GroupMembership = chkGroupMembership.Checked
        End With

    End Sub

    Public Overrides Function ValidateData() As String
        If Not TypeOf cbxSubscriptionBillingType.Value Is Guid OrElse CType(cbxSubscriptionBillingType.Value, Guid) = Guid.Empty Then
            Return "Please select the Subscription's Billing Type"
        End If
        Using proxy As New Subscription(Common.ConnectionKey)
            Return proxy.ValidateSubscription(tblSubscription)
        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean
        Try
            Using proxy As New Subscription(Common.ConnectionKey)
                proxy.UpdateSubscription(UpdateContext, tblSubscription)
            End Using
            ' A card opened over the console's list keeps its row in step: the saved
            ' subscription's row is edited, a new one gets a row of its own (as frmJobRole does).
            If CurDisplayType = formDisplayType.Properties AndAlso tblSubscription.ChangeTracker.State <> ObjectState.Deleted Then
                Dim Row As dtoSubscriptionLookup
                If Me.Exists Then
                    Row = DirectCast(Me.LKbm.Current, dtoSubscriptionLookup)
                Else
                    Row = New dtoSubscriptionLookup
                    Me.LKView.Add(Row)
                End If
                Row.ID = tblSubscription.SubscriptionId
                Row.Name = tblSubscription.Name
                Dim LKpos As Integer = Me.LKbm.Position
                Me.LKbm.Position += 1
                Me.LKbm.Position -= 1
                Me.LKbm.Position = LKpos
            End If
            Me.Exists = True
            Modified = False
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

#End Region

#Region "Members"

    ''' <summary>
    ''' The members are read once per record; current members (no finish date, or one still to
    ''' come) go to the members grid and the others to the leavers grid.
    ''' </summary>
    Private Sub LoadMembers()
        If Not MembersLoaded AndAlso Not LeaversLoaded AndAlso Exists AndAlso tblSubscription.tblSubscriptionMembers.Count = 0 Then
            Using proxy As New Subscription(Common.ConnectionKey)
                proxy.GetSubscriptionMembers(tblSubscription)
            End Using
        End If
        MembersLoaded = True
        LeaversLoaded = True
        RefreshMembers()
    End Sub

    Private Sub RefreshMembers()
        ListofTblSubscriptionMembers = tblSubscription.tblSubscriptionMembers.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).ToList
        bsCurrentMembers.DataSource = ListofTblSubscriptionMembers.Where(Function(O) IsCurrentMember(O)).ToList
        bsLeavers.DataSource = ListofTblSubscriptionMembers.Where(Function(O) Not IsCurrentMember(O)).ToList
    End Sub

    Private Shared Function IsCurrentMember(ByVal tblSubscriptionMember As Tortenix.DataObject.Models.tblSubscriptionMember) As Boolean
        Return Not tblSubscriptionMember.FinishDate.HasValue OrElse tblSubscriptionMember.FinishDate.Value >= Today
    End Function

    Private Function ActiveMember(ByVal Grid As UltraGrid) As Tortenix.DataObject.Models.tblSubscriptionMember
        Dim row As UltraGridRow = Grid.ActiveRow
        Do While row IsNot Nothing AndAlso Not TypeOf row.ListObject Is Tortenix.DataObject.Models.tblSubscriptionMember
            row = row.ParentRow
        Loop
        If row Is Nothing Then Return Nothing
        Return CType(row.ListObject, Tortenix.DataObject.Models.tblSubscriptionMember)
    End Function

    Private Sub CheckMemberPeriods(ByVal tblSubscriptionMember As Tortenix.DataObject.Models.tblSubscriptionMember)
        Dim tblBillingType As Tortenix.DataObject.Models.tblBillingType
        Using proxy As New BillingType(Common.ConnectionKey)
            tblBillingType = proxy.GetBillingType(tblSubscription.BillingType)
        End Using
        Using proxy As New Subscription(Common.ConnectionKey)
            proxy.CheckSubscriptionDetail(tblBillingType, tblSubscriptionMember)
        End Using
    End Sub

    Private Sub NewMember()
        If tblSubscription.BillingType = Guid.Empty Then
            CoreFunctions.ShowErrorMessage("Please select the Subscription's Billing Type before adding members", "Subscription")
            Exit Sub
        End If
        SubscriptionMemberfrm = New frmSubscriptionMember
        SubscriptionMemberfrm.Display(tblSubscription, tblSubscription.ActivityRate)
    End Sub

    Private Sub SubscriptionMemberfrm_NewSubscriptionMember(sender As Object, e As EventArgs) Handles SubscriptionMemberfrm.NewSubscriptionMember
        RefreshMembers()
        Modified = True
    End Sub

    ''' <summary>
    ''' Finishes the active member on the date and with the reason chosen, and drops the billing
    ''' periods the membership no longer covers.
    ''' </summary>
    Private Sub EnterFinishDate()
        Dim tblSubscriptionMember = ActiveMember(dgMembers)
        If tblSubscriptionMember Is Nothing Then Exit Sub
        Dim tblBillingType As Tortenix.DataObject.Models.tblBillingType
        Using proxy As New BillingType(Common.ConnectionKey)
            tblBillingType = proxy.GetBillingType(tblSubscription.BillingType)
        End Using
        ' The current billing period's end is offered as the finish date.
        Dim period = tblBillingType.tblBillingPeriods.Where(Function(O) O.FromDate <= Today AndAlso O.ToDate >= Today).FirstOrDefault
        Dim endDate As Date = If(period Is Nothing, Today, period.ToDate)
        Dim frm As New frmPupilFinish
        AddHandler frm.PupilFinishDateEntered, Sub(pupilFinishList As List(Of frmPupilFinish.PupilFinish))
                                                   For Each Finish In pupilFinishList
                                                       tblSubscriptionMember.FinishDate = Finish.FinishDate
                                                       tblSubscriptionMember.LeaveReason = Finish.LeaveReason
                                                       cbxLeaveReason.Value = Finish.LeaveReason
                                                       tblSubscriptionMember.LeaveReasonDsc = If(Finish.LeaveReason.HasValue, cbxLeaveReason.Text, "")
                                                   Next
                                                   CheckMemberPeriods(tblSubscriptionMember)
                                                   RefreshMembers()
                                                   Modified = True
                                               End Sub
        frm.Display(tblSubscriptionMember.SubscriptionMemberId, tblSubscriptionMember.StartDate, tblSubscriptionMember.PupilName, tblSubscription.Name,
                    tblSubscriptionMember.StartDate, endDate, "Billing Period", "S")
    End Sub

    Private Sub RemoveMember()
        Dim tblSubscriptionMember = ActiveMember(dgMembers)
        If tblSubscriptionMember Is Nothing Then Exit Sub
        If tblSubscriptionMember.tblSubscriptionMemberBillingPeriods.Any(Function(O) O.Status = "I" OrElse O.InvoiceTransID.HasValue) Then
            CoreFunctions.ShowErrorMessage("This member has been invoiced and cannot be removed. Please enter a finish date instead.", "Subscription")
            Exit Sub
        End If
        If Not CoreFunctions.Question("Remove " & tblSubscriptionMember.PupilName & " from this subscription?", "Subscription") Then Exit Sub
        For Each period In tblSubscriptionMember.tblSubscriptionMemberBillingPeriods.ToList
            period.MarkAsDeleted()
        Next
        tblSubscriptionMember.MarkAsDeleted()
        RefreshMembers()
        Modified = True
    End Sub

    Private Sub RemoveFinishDate()
        Dim tblSubscriptionMember = ActiveMember(dgLeavers)
        If tblSubscriptionMember Is Nothing Then Exit Sub
        tblSubscriptionMember.FinishDate = Nothing
        tblSubscriptionMember.LeaveReason = Nothing
        tblSubscriptionMember.LeaveReasonDsc = ""
        CheckMemberPeriods(tblSubscriptionMember)
        RefreshMembers()
        Modified = True
    End Sub

    Private Sub ViewMember(ByVal Grid As UltraGrid)
        Dim tblSubscriptionMember = ActiveMember(Grid)
        If tblSubscriptionMember Is Nothing Then Exit Sub
        Dim frm As New frmPupil
        frm.Display(tblSubscriptionMember.PupilID)
    End Sub

    Private Sub tbCurrentMembers_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbCurrentMembers.ToolClick
        Select Case e.Tool.Key
            Case "NewMember"
                NewMember()
            Case "EnterFinishDate"
                EnterFinishDate()
            Case "RemoveMember"
                RemoveMember()
            Case "ViewMember"
                ViewMember(dgMembers)
        End Select
    End Sub

    Private Sub tbLeavers_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbLeavers.ToolClick
        Select Case e.Tool.Key
            Case "RemoveFinishDate", "Remove Finish Date"
                RemoveFinishDate()
        End Select
    End Sub

#End Region

#Region "Control events"

    Private Sub frmSubscription_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
        AddHandler txtSubscriptionName.TextChanged, AddressOf FormDataChanged
        AddHandler cbxDefaultActivityRate.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxSubscriptionBillingType.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxLedgerCode.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxDepartment.ValueChanged, AddressOf FormDataChanged
        AddHandler chkCentreAttendance.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkGroupMembership.CheckedChanged, AddressOf FormDataChanged
        Modified = Not Exists
    End Sub

    ''' <summary>
    ''' The member tabs load on their first visit.
    ''' </summary>
    Private Sub TabControl1_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles TabControl1.SelectedTabChanged
        If tblSubscription Is Nothing Then Exit Sub
        Select Case e.Tab.Key
            Case "CurrentMembers", "Leavers"
                If Not MembersLoaded Then LoadMembers()
        End Select
    End Sub

    ''' <summary>
    ''' A changed leave reason takes its description; a changed charge or remission on a billing
    ''' period is only allowed until the period is invoiced.
    ''' </summary>
    Private Sub dgMembers_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles dgMembers.AfterCellUpdate
        If TypeOf e.Cell.Row.ListObject Is Tortenix.DataObject.Models.tblSubscriptionMemberBillingPeriod Then
            Dim period As Tortenix.DataObject.Models.tblSubscriptionMemberBillingPeriod = CType(e.Cell.Row.ListObject, Tortenix.DataObject.Models.tblSubscriptionMemberBillingPeriod)
            Select Case e.Cell.Column.Key
                Case "Remission"
                    period.RemissionDsc = If(period.Remission.HasValue, cbxRemission.Text, Nothing)
            End Select
        ElseIf TypeOf e.Cell.Row.ListObject Is Tortenix.DataObject.Models.tblSubscriptionMember Then
            Dim tblSubscriptionMember As Tortenix.DataObject.Models.tblSubscriptionMember = CType(e.Cell.Row.ListObject, Tortenix.DataObject.Models.tblSubscriptionMember)
            Select Case e.Cell.Column.Key
                Case "LeaveReason"
                    tblSubscriptionMember.LeaveReasonDsc = cbxLeaveReason.Text
                Case "StartDate", "FinishDate"
                    CheckMemberPeriods(tblSubscriptionMember)
            End Select
        End If
        e.Cell.Row.Refresh()
        Modified = True
    End Sub

    ''' <summary>
    ''' The payer button of a billing period picks another payer for that period.
    ''' </summary>
    Private Sub dgMembers_ClickCellButton(sender As Object, e As CellEventArgs) Handles dgMembers.ClickCellButton
        If e.Cell.Column.Key <> "PayerName" OrElse Not TypeOf e.Cell.Row.ListObject Is Tortenix.DataObject.Models.tblSubscriptionMemberBillingPeriod Then Exit Sub
        Dim period As Tortenix.DataObject.Models.tblSubscriptionMemberBillingPeriod = CType(e.Cell.Row.ListObject, Tortenix.DataObject.Models.tblSubscriptionMemberBillingPeriod)
        If period.Status = "I" OrElse period.Status = "L" Then
            CoreFunctions.ShowErrorMessage("This period has been invoiced, its payer cannot be changed", "Subscription")
            Exit Sub
        End If
        Dim Searchfrm As New frmSearch
        AddHandler Searchfrm.SearchCompleted,
            Sub(PupilLKItem As dtoPupilLookup, PupilPayerLKItem As dtoDebtorLookup)
                If PupilPayerLKItem Is Nothing Then Exit Sub
                period.Debtor = PupilPayerLKItem.ID
                If PupilPayerLKItem.Individual Then
                    period.PayerName = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
                Else
                    period.PayerName = PupilPayerLKItem.ContactName
                End If
                e.Cell.Row.Refresh()
                Modified = True
            End Sub
        Searchfrm.Display(frmSearch.SearchType.PupilPayer, False, False)
    End Sub

    Private Sub dgMembers_DoubleClickCell(sender As Object, e As DoubleClickCellEventArgs) Handles dgMembers.DoubleClickCell
        ' A member row opens the pupil; a billing period row opens nothing.
        If e.Cell Is Nothing OrElse Not TypeOf e.Cell.Row.ListObject Is Tortenix.DataObject.Models.tblSubscriptionMember Then Exit Sub
        e.Cell.Row.Activate()
        ViewMember(dgMembers)
    End Sub

    ''' <summary>
    ''' A right click activates the row under the pointer and opens the members menu.
    ''' </summary>
    Private Sub dgMembers_MouseClick(sender As Object, e As MouseEventArgs) Handles dgMembers.MouseClick
        If e.Button <> MouseButtons.Right Then Exit Sub
        Dim element As Infragistics.Win.UIElement = dgMembers.DisplayLayout.UIElement.ElementFromPoint(e.Location)
        If element IsNot Nothing Then
            Dim aRow As UltraGridRow = CType(element.GetContext(GetType(UltraGridRow)), UltraGridRow)
            If aRow IsNot Nothing Then aRow.Activate()
        End If
        tbCurrentMembers.ShowPopup("PopupMenuCurrentMembers")
    End Sub

#End Region

End Class
