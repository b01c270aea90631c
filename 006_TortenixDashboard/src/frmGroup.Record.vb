Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for groups: the group's own contact (name, address, numbers, notes), how it is
''' charged and billed, and its current members, leavers and waiting list. Members and the waiting
''' list load on the first visit to the Current Members tab; the schedule, correspondence and hires
''' on the first visit to theirs.
''' </summary>
Partial Class frmGroup
    Inherits Dashboard.frmRecordCardBase

    Private Delegate Sub dRequestSaveCallBack()

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Group"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim tblParameterEducation As tblParameterEducation = ParameterEducation.tblParameterEducation(Common.ConnectionKey)

        ComboLookup.LookupGenre(cbxGenre)
        ComboLookup.LookupBillingType(cbxBillingType, "ATM")
        ComboLookup.LookupBillingType(cbxCurrentMemberBillingType)
        ComboLookup.LookupBillingType(cbxLeaversBillingType)
        ComboLookup.LookupBillingType(cbxWaitingListBillingType)
        ComboLookup.LookupVatCode(cbxVATCode)
        ComboLookup.LookupLedgerCode(cbxLedgerCode)
        ComboLookup.LookupTeacher(cbxTeacher)
        ComboLookup.LookupDepartment(cbxDepartment)
        ComboLookup.LookupArea(cbxArea)
        ComboLookup.LookupFunding(cbxFunding)
        ComboLookup.LookupActivityRate(cbxActivityRate, "G", False)
        ComboLookup.LookupActivityRate(cbxDefaultActivityRate, "G", False)
        ComboLookup.LookupActivityRate(cbxWaitingListActivityRate, "G", False)
        ComboLookup.LookupSubject(cbxSubject)
        ComboLookup.LookupSubject(cbxWaitingListSubject)
        ComboLookup.LookupLeaveReason(cbxLeaveReason, False)
        ComboLookup.LookupCoachRoute(cbxCoachRoute, True)
        ComboLookup.LookupResourceGroup(cbxResourceGroup, True)
        If tblParameterEducation.UseRemissions Then
            ComboLookup.LookupRemission(cbxRemission)
            ComboLookup.LookupRemission(cbxWaitingListRemission)
        End If
        If tblParameterEducation.UseSponsors Then ComboLookup.LookupSponsor(cbxSponsor)

        ' Genres, areas, departments and funding show only where the education parameters use them.
        lblGenre.Visible = tblParameterEducation.UseGenres
        cbxGenre.Visible = tblParameterEducation.UseGenres
        lblArea.Visible = tblParameterEducation.UseArea
        cbxArea.Visible = tblParameterEducation.UseArea
        lblDepartment.Visible = tblParameterEducation.UseDepartment
        cbxDepartment.Visible = tblParameterEducation.UseDepartment
        lblFunding.Visible = tblParameterEducation.UseFunding
        cbxFunding.Visible = tblParameterEducation.UseFunding

        ' The notes editor, correspondence and hires each get their own ribbon tab, shown only
        ' while their tab is selected.
        RibbonTab = AddRibbonTab("Notes", "Notes", False)
        Dim ds As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("DataNotes", "Data", False)
        txtNotes.BuildRibbon("Notes_", RibbonTab, ds, New dShowPopupMenu(AddressOf ShowPopupMenu))

        RibbonTab = AddRibbonTab("Correspondence", "Correspondence", False)
        TortenixCustomerNotes1.BuildRibbon(RibbonTab)

        RibbonTab = AddRibbonTab("HireLoan", "Hire / Loan", False)
        TortenixResourceHireLoan1.BuildRibbon(RibbonTab, "G")

        'Prepare the communications menu items
        DefineCommunicationAndExtractMenuItems("{ContactName}", "Groups", Common.PluginDefinition.GetCommunicationInfo("tblGroup"))

        Me.ActiveControl = txtGroupName
    End Sub

#Region "Display and update"

    ''' <summary>
    ''' Guid.Empty opens a blank new group. Returns the ID of the group now shown, or Guid.Empty when
    ''' loading failed.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As System.Guid) As System.Guid

        Me.txtGroupName.Focus()
        Me.CurDisplayType = DisplayType

        If ID = Guid.Empty Then
            tblGroup = NewGroup()
            Me.Exists = False
        Else
            Try
                SyncLookupView(ID)
                Using proxy As New Group(Common.ConnectionKey)
                    tblGroup = proxy.GetGroup(ID)
                End Using
                Me.Exists = True
            Catch ex As Exception
                CoreFunctions.ShowErrorMessage(ex.Message, "Group")
                Return Nothing
            End Try
        End If

        If tblGroup Is Nothing OrElse tblGroup.tblContact Is Nothing Then
            tblGroup = NewGroup()
            Me.Exists = False
        End If

        ' Each record starts with its tabs unloaded.
        MembersLoaded = False
        WaitingListLoaded = False
        ScheduleDisplayed = False
        ContactActivitiesDisplayed = False
        HireDetailsDisplayed = False

        ID = tblGroup.GroupId
        Me.RecordCardDTO = tblGroup

        DisplayData()

        Return ID

    End Function

    ''' <summary>
    ''' A new group is a contact of its own, not an individual, with the group's key as contact ID.
    ''' </summary>
    Private Function NewGroup() As Global.Tortenix.DataObject.Models.tblGroup
        Dim _tblGroup As New Global.Tortenix.DataObject.Models.tblGroup
        Dim _tblContact As New tblContact
        _tblContact.ContactID = _tblGroup.GroupId
        _tblContact.Individual = False
        _tblContact.isGroup = True
        _tblGroup.tblContact = _tblContact
        Return _tblGroup
    End Function

    ''' <summary>
    ''' Modified is cleared at the end because filling the controls raises their change events.
    ''' </summary>
    Private Sub DisplayData()

        SuspendMenu()

        With tblGroup.tblContact
            txtGroupName.Text = .ContactName
            txtGroupAddress.Populate(.AddressLine1, .AddressLine2, .Town, .County, .Country, .PostCode)
            txtTelNo.Text = .LandLine1
            txtFaxNo.Text = .FaxNo
        End With

        With tblGroup
            cbxGenre.Value = .Genre
            chkChargeable.Checked = .Chargeable
            cbxBillingType.Value = .BillingType
            cbxVATCode.Value = .VATCode
            cbxLedgerCode.Value = .LedgerCodeID
            chkGAEnabled.Checked = .GAEnabled
            cbxDepartment.Value = .Department
            cbxArea.Value = .Area
            cbxFunding.Value = .Funding
            chkAvailableOnline.Checked = .AvailableOnline
            txtNotes.RTFText = .Notes

            chkTeacher.Checked = .TeacherID.HasValue
            cbxTeacher.Enabled = .TeacherID.HasValue
            If .TeacherID.HasValue Then cbxTeacher.Value = .TeacherID.Value Else cbxTeacher.Value = Nothing

            chkDefaultActivityRate.Checked = .DefaultActivityRate.HasValue
            cbxDefaultActivityRate.Enabled = .DefaultActivityRate.HasValue
            If .DefaultActivityRate.HasValue Then cbxDefaultActivityRate.Value = .DefaultActivityRate.Value Else cbxDefaultActivityRate.Value = Nothing
        End With

        SetChargeableLayout()

        ' The member grids are bound when their tab is first shown.
        bsCurrentMembers.DataSource = Nothing
        bsLeavers.DataSource = Nothing
        bsGroupWaitingList.DataSource = Nothing

        ResumeMenu()

        Modified = False

    End Sub

    Public Overrides Sub UpdateData()

        ' Pending grid edits are written to the members first.
        dgMembers.UpdateData()
        dgLeavers.UpdateData()

        With tblGroup.tblContact
            .ContactName = txtGroupName.Text
            .AddressLine1 = txtGroupAddress.AddressLine1
            .AddressLine2 = txtGroupAddress.AddressLine2
            .Town = txtGroupAddress.Town
            .County = txtGroupAddress.County
            .Country = txtGroupAddress.Country
            .PostCode = txtGroupAddress.PostCode
            .LandLine1 = txtTelNo.Text
            .FaxNo = txtFaxNo.Text
        End With

        With tblGroup
            If TypeOf cbxGenre.Value Is Guid Then .Genre = CType(cbxGenre.Value, Guid)
            .Chargeable = chkChargeable.Checked
            If TypeOf cbxBillingType.Value Is Guid Then .BillingType = CType(cbxBillingType.Value, Guid)
            If TypeOf cbxVATCode.Value Is Guid Then .VATCode = CType(cbxVATCode.Value, Guid)
            If TypeOf cbxLedgerCode.Value Is Guid Then .LedgerCodeID = CType(cbxLedgerCode.Value, Guid)
            .GAEnabled = chkGAEnabled.Checked
            If TypeOf cbxDepartment.Value Is Guid Then .Department = CType(cbxDepartment.Value, Guid)
            If TypeOf cbxArea.Value Is Guid Then .Area = CType(cbxArea.Value, Guid)
            If TypeOf cbxFunding.Value Is Guid Then .Funding = CType(cbxFunding.Value, Guid)
            .AvailableOnline = chkAvailableOnline.Checked
            .Notes = txtNotes.RTFText

            If chkTeacher.Checked AndAlso TypeOf cbxTeacher.Value Is Guid Then
                .TeacherID = CType(cbxTeacher.Value, Guid)
            Else
                .TeacherID = Nothing
            End If

            If chkDefaultActivityRate.Checked AndAlso TypeOf cbxDefaultActivityRate.Value Is Guid Then
                .DefaultActivityRate = CType(cbxDefaultActivityRate.Value, Guid)
            Else
                .DefaultActivityRate = Nothing
            End If
        End With

    End Sub

    Public Overrides Function ValidateData() As String
        If chkChargeable.Checked AndAlso Not TypeOf cbxBillingType.Value Is Guid Then
            Return "Please select the Billing Type of a chargeable group"
        End If
        Using proxy As New Group(Common.ConnectionKey)
            Return proxy.ValidateGroup(tblGroup)
        End Using
    End Function

    Public Overrides Function UpdateOK() As Boolean
        Try
            Using proxy As New Group(Common.ConnectionKey)
                proxy.UpdateGroup(UpdateContext, tblGroup)
            End Using

            ' Waiting list entries taken into the group are saved with it.
            If tblGroupWaitingListList IsNot Nothing AndAlso tblGroupWaitingListList.Any(Function(O) O.HasChanges) Then
                Using proxy As New GroupWaitingList(Common.ConnectionKey)
                    proxy.UpdateGroupWaitingList(UpdateContext, tblGroupWaitingListList.Where(Function(O) O.HasChanges).ToList)
                End Using
                tblGroupWaitingListList.AcceptAllChanges()
            End If

            ' A card opened over the console's list keeps its row in step: the saved group's row
            ' is edited, a new group gets a row of its own (as frmJobRole does).
            If CurDisplayType = formDisplayType.Properties AndAlso tblGroup.ChangeTracker.State <> ObjectState.Deleted Then
                Dim Row As dtoGroupLookup
                If Me.Exists Then
                    Row = DirectCast(Me.LKbm.Current, dtoGroupLookup)
                Else
                    Row = New dtoGroupLookup
                    Me.LKView.Add(Row)
                End If
                Row.ID = tblGroup.GroupId
                Row.Name = tblGroup.tblContact.ContactName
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
    ''' Reads the members and the open waiting list once per record and binds them: current members
    ''' (no finish date, or one still to come) to the members grid, leavers to the leavers grid.
    ''' </summary>
    Private Sub LoadMembers()
        If MembersLoaded Then Exit Sub

        If Exists AndAlso tblGroup.tblGroupMembers.Count = 0 Then
            Using proxy As New Group(Common.ConnectionKey)
                proxy.GetGroupMembers(tblGroup)
            End Using
        End If
        MembersLoaded = True
        RefreshMembers()

        If Not WaitingListLoaded Then
            If Exists Then
                Using proxy As New GroupWaitingList(Common.ConnectionKey)
                    tblGroupWaitingListList = proxy.GetPupilWaitingForGroup(tblGroup.GroupId, False)
                End Using
            Else
                tblGroupWaitingListList = New List(Of Global.Tortenix.DataObject.Models.tblGroupWaitingList)
            End If
            WaitingListLoaded = True
        End If
        RefreshWaitingList()
    End Sub

    Private Sub RefreshMembers()
        Dim members = tblGroup.tblGroupMembers.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted)
        bsCurrentMembers.DataSource = members.Where(Function(O) IsCurrentMember(O)).ToList
        bsLeavers.DataSource = members.Where(Function(O) Not IsCurrentMember(O)).ToList
    End Sub

    Private Sub RefreshWaitingList()
        If tblGroupWaitingListList Is Nothing Then Exit Sub
        ' Entries already taken into the group drop off the list.
        bsGroupWaitingList.DataSource = tblGroupWaitingListList.Where(Function(O) Not O.GroupMemberID.HasValue).ToList
    End Sub

    Private Shared Function IsCurrentMember(ByVal tblGroupMember As tblGroupMember) As Boolean
        Return Not tblGroupMember.FinishDate.HasValue OrElse tblGroupMember.FinishDate.Value >= Today
    End Function

    Private Function ActiveMember(ByVal Grid As Infragistics.Win.UltraWinGrid.UltraGrid) As tblGroupMember
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = Grid.ActiveRow
        ' A billing period row stands for its member.
        Do While row IsNot Nothing AndAlso Not TypeOf row.ListObject Is tblGroupMember
            row = row.ParentRow
        Loop
        If row Is Nothing Then Return Nothing
        Return CType(row.ListObject, tblGroupMember)
    End Function

    Private Function GetBillingType(ByVal BillingTypeID As Guid) As tblBillingType
        Using proxy As New BillingType(Common.ConnectionKey)
            Return proxy.GetBillingType(BillingTypeID)
        End Using
    End Function

    Private Sub NewMember()
        If Not chkChargeable.Checked OrElse TypeOf cbxBillingType.Value Is Guid Then
            Dim frm As New frmGroupMember
            AddHandler frm.NewGroupMember, AddressOf GroupMemberAdded
            Dim billingType As Guid = If(TypeOf cbxBillingType.Value Is Guid, CType(cbxBillingType.Value, Guid), Guid.Empty)
            frm.Display(tblGroup.GroupId, billingType, chkChargeable.Checked, tblGroup)
        Else
            CoreFunctions.ShowErrorMessage("Please select the group's Billing Type before adding members", "Group")
        End If
    End Sub

    Private Sub GroupMemberAdded(ByVal tblGroupMember As tblGroupMember)
        RefreshMembers()
        Modified = True
    End Sub

    ''' <summary>
    ''' Finishes the member with the reason and date chosen, and drops the billing periods the
    ''' membership no longer covers.
    ''' </summary>
    Private Sub FinishMember(ByVal RecordID As Guid, ByVal LeaveReason As Guid, ByVal LeaveReasonDsc As String, ByVal FinishDate As Date)
        Dim tblGroupMember As tblGroupMember = tblGroup.tblGroupMembers.Where(Function(O) O.GroupMemberID = RecordID).FirstOrDefault
        If tblGroupMember Is Nothing Then Exit Sub
        tblGroupMember.FinishDate = FinishDate
        If LeaveReason = Guid.Empty Then tblGroupMember.LeaveReason = Nothing Else tblGroupMember.LeaveReason = LeaveReason
        tblGroupMember.LeaveReasonDsc = LeaveReasonDsc
        If tblGroup.Chargeable Then
            Using proxy As New Group(Common.ConnectionKey)
                proxy.CheckGroupDetail(GetBillingType(tblGroupMember.BillingType), tblGroupMember)
            End Using
        End If
        Modified = True
    End Sub

    Private Sub BatchFinishComplete()
        RefreshMembers()
    End Sub

    Private Sub EnterFinishDate()
        Dim tblGroupMember As tblGroupMember = ActiveMember(dgMembers)
        If tblGroupMember Is Nothing Then Exit Sub
        ' The current billing period's end is offered as the finish date.
        Dim endDate As Date = Today
        If tblGroupMember.BillingType <> Guid.Empty Then
            Dim period = GetBillingType(tblGroupMember.BillingType).tblBillingPeriods.Where(Function(O) O.FromDate <= Today AndAlso O.ToDate >= Today).FirstOrDefault
            If period IsNot Nothing Then endDate = period.ToDate
        End If
        Dim frm As New frmPupilFinish
        AddHandler frm.PupilFinishDateEntered, Sub(pupilFinishList As List(Of frmPupilFinish.PupilFinish))
                                                   For Each Finish In pupilFinishList
                                                       cbxLeaveReason.Value = Finish.LeaveReason
                                                       FinishMember(Finish.RecordId, If(Finish.LeaveReason.HasValue, Finish.LeaveReason.Value, Guid.Empty), If(Finish.LeaveReason.HasValue, cbxLeaveReason.Text, ""), Finish.FinishDate)
                                                   Next
                                                   RefreshMembers()
                                               End Sub
        frm.Display(tblGroupMember.GroupMemberID, tblGroupMember.StartDate, tblGroupMember.PupilFirstName & " " & tblGroupMember.PupilLastName, tblGroup.tblContact.ContactName,
                    tblGroupMember.StartDate, endDate, "Billing Period", "G")
    End Sub

    Private Sub BatchFinishDate()
        Dim frm As New frmGroupBatchFinish
        AddHandler frm.PupilFinishConfirmed, AddressOf FinishMember
        AddHandler frm.GroupBatchFinishComplete, AddressOf BatchFinishComplete
        frm.Display(tblGroup)
    End Sub

    ''' <summary>
    ''' Only a member that has never been billed can be removed; one that has been billed is
    ''' finished instead.
    ''' </summary>
    Private Sub RemoveMember()
        Dim tblGroupMember As tblGroupMember = ActiveMember(dgMembers)
        If tblGroupMember Is Nothing Then Exit Sub
        If tblGroupMember.tblGroupMemberBillingPeriods.Any(Function(O) O.Status = "I" OrElse O.InvoiceTransID.HasValue) Then
            CoreFunctions.ShowErrorMessage("This member has been invoiced and cannot be removed. Please enter a finish date instead.", "Group")
            Exit Sub
        End If
        If Not CoreFunctions.Question("Remove " & tblGroupMember.PupilFirstName & " " & tblGroupMember.PupilLastName & " from this group?", "Group") Then Exit Sub
        For Each period In tblGroupMember.tblGroupMemberBillingPeriods.ToList
            period.MarkAsDeleted()
        Next
        tblGroupMember.MarkAsDeleted()
        RefreshMembers()
        Modified = True
    End Sub

    Private Sub RemoveFinishDate()
        Dim tblGroupMember As tblGroupMember = ActiveMember(dgLeavers)
        If tblGroupMember Is Nothing Then Exit Sub
        tblGroupMember.FinishDate = Nothing
        tblGroupMember.LeaveReason = Nothing
        tblGroupMember.LeaveReasonDsc = ""
        If tblGroup.Chargeable Then
            Using proxy As New Group(Common.ConnectionKey)
                proxy.CheckGroupDetail(GetBillingType(tblGroupMember.BillingType), tblGroupMember)
            End Using
        End If
        RefreshMembers()
        Modified = True
    End Sub

    Private Sub ViewMember(ByVal Grid As Infragistics.Win.UltraWinGrid.UltraGrid)
        Dim tblGroupMember As tblGroupMember = ActiveMember(Grid)
        If tblGroupMember Is Nothing Then Exit Sub
        Dim frm As New frmPupil
        frm.Display(tblGroupMember.PupilId)
    End Sub

    Private Sub ViewWaitingListItem()
        If dgWaitingList.ActiveRow Is Nothing OrElse Not TypeOf dgWaitingList.ActiveRow.ListObject Is Global.Tortenix.DataObject.Models.tblGroupWaitingList Then Exit Sub
        Dim frm As New frmGroupWaitingListMaintain
        frm.Display(CType(dgWaitingList.ActiveRow.ListObject, Global.Tortenix.DataObject.Models.tblGroupWaitingList), New dModifiedCallBack(AddressOf ModifiedCallBack))
    End Sub

    ''' <summary>
    ''' Takes a waiting list entry into the group: a member on the entry's start date (today when it
    ''' has none), with its subject, billing type, payer, charge and remission; the entry is marked
    ''' as satisfied by that member.
    ''' </summary>
    Private Sub AddMemberFromWaitingList(ByVal tblGroupWaitingList As Global.Tortenix.DataObject.Models.tblGroupWaitingList)

        If tblGroup.tblGroupMembers.Any(Function(O) O.PupilId = tblGroupWaitingList.PupilID AndAlso IsCurrentMember(O) AndAlso O.ChangeTracker.State <> ObjectState.Deleted) Then
            CoreFunctions.ShowErrorMessage(tblGroupWaitingList.PupilFirstName & " " & tblGroupWaitingList.PupilLastName & " is already a member of this group", "Group")
            Exit Sub
        End If

        Dim tblGroupMember As New tblGroupMember
        With tblGroupMember
            .GroupId = tblGroup.GroupId
            .PupilId = tblGroupWaitingList.PupilID
            .PupilFirstName = tblGroupWaitingList.PupilFirstName
            .PupilLastName = tblGroupWaitingList.PupilLastName
            .PayerName = tblGroupWaitingList.PayerName
            .StartDate = If(tblGroupWaitingList.StartDate.HasValue, tblGroupWaitingList.StartDate.Value.Date, Today)
            .Subject = tblGroupWaitingList.Subject
            .BillingType = tblGroupWaitingList.BillingType
            .Notes = tblGroupWaitingList.Notes
        End With
        tblGroup.tblGroupMembers.Add(tblGroupMember)

        If tblGroup.Chargeable Then
            Using proxy As New Group(Common.ConnectionKey)
                Dim remissionDsc As String = If(tblGroupWaitingList.Remission.HasValue AndAlso tblGroupWaitingList.tblRemission IsNot Nothing, tblGroupWaitingList.tblRemission.RemissionDsc, Nothing)
                proxy.CreateNewMemberGroupDetails(GetBillingType(tblGroupMember.BillingType), tblGroupMember, tblGroupWaitingList.PayerName, tblGroupWaitingList.ActivityRate, tblGroupWaitingList.Remission, remissionDsc, Nothing, Nothing, tblGroupWaitingList.Debtor)
            End Using
        End If

        tblGroupWaitingList.GroupMemberID = tblGroupMember.GroupMemberID

        RefreshMembers()
        RefreshWaitingList()
        Modified = True

    End Sub

#End Region

#Region "Toolbars and callbacks"

    Private Sub ModifiedCallBack()
        Modified = True
    End Sub

    Private Sub RequestSaveCallBack()
        UpdateData()
        If ValidateData() = "" Then UpdateOK()
    End Sub

    Private Sub tbCurrentMembers_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbCurrentMembers.ToolClick
        Select Case e.Tool.Key
            Case "NewMember"
                NewMember()
            Case "EnterFinishDate"
                EnterFinishDate()
            Case "RemoveMember"
                RemoveMember()
            Case "BatchFinishDate"
                BatchFinishDate()
            Case "ViewMember"
                ViewMember(dgMembers)
            Case "ViewWaitingList"
                SplitContainer1.Panel2Collapsed = False
        End Select
    End Sub

    Private Sub tbWaitingList_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbWaitingList.ToolClick
        Select Case e.Tool.Key
            Case "HideWaitingList"
                SplitContainer1.Panel2Collapsed = True
            Case "ViewWaitingListItem"
                ViewWaitingListItem()
            Case "RemoveMember"
                ' Takes the selected entry into the group.
                If dgWaitingList.ActiveRow IsNot Nothing AndAlso TypeOf dgWaitingList.ActiveRow.ListObject Is Global.Tortenix.DataObject.Models.tblGroupWaitingList Then
                    AddMemberFromWaitingList(CType(dgWaitingList.ActiveRow.ListObject, Global.Tortenix.DataObject.Models.tblGroupWaitingList))
                End If
        End Select
    End Sub

    Private Sub tbLeavers_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbLeavers.ToolClick
        Select Case e.Tool.Key
            Case "RemoveFinishDate"
                RemoveFinishDate()
        End Select
    End Sub

    ''' <summary>
    ''' Tools of the correspondence and hire tabs merged into this card's ribbon.
    ''' </summary>
    Public Overrides Function ToolBarClick(e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        If TabControl1.SelectedTab Is Nothing Then Return False
        Select Case TabControl1.SelectedTab.Key
            Case "Correspondence"
                Return CBool(TortenixCustomerNotes1.RibbonToolClick(e))
            Case "HireLoan"
                Return TortenixResourceHireLoan1.RibbonToolClick(e)
            Case "Notes"
                Return txtNotes.RibbonToolClick(e)
        End Select
        Return False
    End Function

    Private Sub frmGroup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
        AddHandlers()
        Modified = Not Exists
    End Sub

    ''' <summary>
    ''' Added after the first DisplayData, so filling the controls does not set Modified.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler txtGroupName.TextChanged, AddressOf FormDataChanged
        AddHandler txtGroupAddress.Modified, AddressOf FormDataChanged
        AddHandler txtTelNo.TextChanged, AddressOf FormDataChanged
        AddHandler txtFaxNo.TextChanged, AddressOf FormDataChanged
        AddHandler cbxGenre.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxBillingType.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxVATCode.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxLedgerCode.ValueChanged, AddressOf FormDataChanged
        AddHandler chkGAEnabled.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxTeacher.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxDepartment.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxArea.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxFunding.ValueChanged, AddressOf FormDataChanged
        AddHandler chkAvailableOnline.CheckedChanged, AddressOf FormDataChanged
        AddHandler cbxDefaultActivityRate.ValueChanged, AddressOf FormDataChanged
        AddHandler txtNotes.ValueChanged, AddressOf FormDataChanged
        AddHandler chkTeacher.CheckedChanged, AddressOf TeacherChanged
        AddHandler chkDefaultActivityRate.CheckedChanged, AddressOf DefaultActivityRateChanged
    End Sub

    Private Sub TeacherChanged(ByVal sender As Object, ByVal e As EventArgs)
        cbxTeacher.Enabled = chkTeacher.Checked
        If Not chkTeacher.Checked Then cbxTeacher.Value = Nothing
        Modified = True
    End Sub

    Private Sub DefaultActivityRateChanged(ByVal sender As Object, ByVal e As EventArgs)
        cbxDefaultActivityRate.Enabled = chkDefaultActivityRate.Checked
        If Not chkDefaultActivityRate.Checked Then cbxDefaultActivityRate.Value = Nothing
        Modified = True
    End Sub

    ''' <summary>
    ''' Billing type, VAT and ledger code only apply to a chargeable group.
    ''' </summary>
    Private Sub SetChargeableLayout()
        lblBillingType.Enabled = chkChargeable.Checked
        cbxBillingType.Enabled = chkChargeable.Checked
        lblVATCode.Enabled = chkChargeable.Checked
        cbxVATCode.Enabled = chkChargeable.Checked
        lblLedgerCode.Enabled = chkChargeable.Checked
        cbxLedgerCode.Enabled = chkChargeable.Checked
        chkDefaultActivityRate.Enabled = chkChargeable.Checked
        cbxDefaultActivityRate.Enabled = chkChargeable.Checked AndAlso chkDefaultActivityRate.Checked
    End Sub

#End Region

End Class
