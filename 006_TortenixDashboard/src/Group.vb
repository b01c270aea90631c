' Wraps a remote group service for the dashboard client. It loads groups and memberships with
' change tracking started, validates edited groups, and saves them by sending the group's own
' changes and the changed memberships in separate calls. It also builds and prunes each
' membership's billing-period rows against the periods of the group's billing type, for one member
' or in bulk for every group on a billing type with progress callbacks. Billing rows are edited in
' memory and reach the service only when UpdateGroup is called afterwards, as the bulk routine
' does once all members are checked.
Imports System.ServiceModel
Imports Infragistics.Win.Misc
Imports Tortenix.CoreV4
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Connector
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject

'Import Local BAL Entities

Public Class Group
    Inherits DashboardWCFClientBase(Of IDataAccess.IGroup)

    ''' <summary>
    ''' The connection context goes to the base class; every service call below passes ConnectionKey
    ''' with it.
    ''' </summary>
    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    ''' <summary>
    ''' Builds the service address from the "Group" and "Education" names through
    ''' DashboardCloudService.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Group", "Education"))
    End Function

    Public Event Progress(ByVal Stage As String, ByVal MaxRecords As Int32, ByVal CurRecord As Int32)
    Public Event Message(ByVal Msg As String, ByVal PupilID As Integer)

    ''' <summary>
    ''' Tracking is started on the returned group so later edits appear in HasChanges and GetChanges
    ''' when UpdateGroup saves it. GetGroupMember and GetGroupByName below do the same for a
    ''' membership row and for a lookup by name.
    ''' </summary>
    Public Overloads Function GetGroup(ByVal GroupID As Guid) As tblGroup
        Dim _tblGroup As tblGroup = MyBase.Client.GetGroup(ConnectionKey, GroupID)
        _tblGroup.StartTrackingAll()
        Return _tblGroup
    End Function

    Public Overloads Function GetGroupMember(ByVal GroupMemberID As Guid) As tblGroupMember
        Dim _tblGroupMember As tblGroupMember = MyBase.Client.GetGroupMember(ConnectionKey, GroupMemberID)
        _tblGroupMember.StartTrackingAll()
        Return _tblGroupMember
    End Function

    Public Overloads Function GetGroupByName(ByVal GroupName As String) As tblGroup
        Dim _tblGroup As tblGroup = MyBase.Client.GetGroupByName(ConnectionKey, GroupName)
        _tblGroup.StartTrackingAll()
        Return _tblGroup
    End Function

    ''' <summary>
    ''' Fills the group's member collection from the service. Tracking is stopped on the group and
    ''' on each member while they are attached, so attaching fetched rows is not recorded as new
    ''' members. Restarting tracking at the end covers the whole graph.
    ''' </summary>
    Public Sub GetGroupMembers(ByVal tblGroup As tblGroup)
        Dim MyList As List(Of tblGroupMember) = Nothing

        'Get list of members
        MyList = New List(Of tblGroupMember)(MyBase.Client.GetGroupMembers(ConnectionKey, tblGroup.GroupId))

        'Add group memebrs to group object
        tblGroup.StopTrackingAll()
        For Each _tblGroupMember In MyList
            _tblGroupMember.StopTracking()
            tblGroup.tblGroupMembers.Add(_tblGroupMember)
        Next
        tblGroup.StartTrackingAll()

    End Sub

    Public Function GetGroupExtract(ByVal dtoExtractGroupParameters As dtoExtractGroupParameters) As dtoExtactResult
        GetGroupExtract = MyBase.Client.GetGroupExtract(ConnectionKey, dtoExtractGroupParameters)
    End Function

    ''' <summary>
    ''' Saves in two steps: first the group without its members, then only the members that changed.
    ''' Tracking is stopped first so that detaching and reattaching the members leaves no change
    ''' records behind.
    ''' </summary>
    Public Overloads Sub UpdateGroup(ByVal UpdateContext As UpdateContext, ByVal tblGroup As tblGroup)

        Dim MyList As New List(Of tblGroupMember)

        tblGroup.StopTrackingAll()

        'Get list of items to sync
        For Each _tblGroupMember In tblGroup.tblGroupMembers
            MyList.Add(_tblGroupMember)
        Next
        ' The members are held in MyList and removed from the graph, so GetChanges below carries
        ' the group and contact but no membership rows.
        tblGroup.tblGroupMembers.Clear()

        ' AndAlso binds tighter than OrElse, so this reads: the group changed, or a contact exists
        ' and the contact changed.
        If tblGroup.HasChanges = True OrElse tblGroup.tblContact IsNot Nothing AndAlso tblGroup.tblContact.HasChanges = True Then
            Client.UpdateGroup(ConnectionKey, UpdateContext, tblGroup.GetChanges)
        End If

        ' Changes are accepted while the members are detached, so their own pending changes
        ' survive to the second step.
        tblGroup.AcceptAllChanges()

        'Reset group members
        For Each _tblGroupMember In MyList
            'Add members to new 
            tblGroup.tblGroupMembers.Add(_tblGroupMember)
        Next

        tblGroup.StartTrackingAll()

        ' Changed memberships go in one list call, and they are accepted only when that call is
        ' made.
        Dim _UpdateMember As List(Of tblGroupMember) = MyList.Where(Function(O) O.HasChanges = True).ToList
        If _UpdateMember.Count > 0 Then
            Client.UpdateGroupMembersList(ConnectionKey, UpdateContext, _UpdateMember)
            MyList.AcceptAllChanges()
        End If

    End Sub

    ''' <summary>
    ''' Unlike UpdateGroup, this sends the whole group entity, not GetChanges. It is skipped when
    ''' only the contact changed, because only the group's own HasChanges is tested.
    ''' </summary>
    Public Overloads Sub UpdateGroupWithoutAudit(ByVal UpdateContext As UpdateContext, ByVal tblGroup As tblGroup)
        If tblGroup.HasChanges = True Then
            MyBase.Client.UpdateGroupWithoutAudit(ConnectionKey, UpdateContext, tblGroup)
            tblGroup.AcceptAllChanges()
            tblGroup.StartTrackingAll()


        End If
    End Sub

    ''' <summary>
    ''' Returns the first failed rule's message, or "" when every rule passes, so the order of the
    ''' checks decides which message the user sees. tblContact must be set, since its name is read
    ''' first.
    ''' </summary>
    Public Function ValidateGroup(ByVal tblGroup As tblGroup) As String
        If tblGroup.tblContact.ContactName.Trim = "" Then
            Return "Please enter the Group's name"
        End If

        For Each _tblGroupMember In tblGroup.tblGroupMembers
            ' With AndAlso before OrElse, this flags a leave reason without a finish date, or a
            ' finish date without a leave reason. Both must be set or both empty.
            If _tblGroupMember.LeaveReason.HasValue = True AndAlso _tblGroupMember.FinishDate Is Nothing OrElse _tblGroupMember.LeaveReason.HasValue = False AndAlso _tblGroupMember.FinishDate Is Nothing = False Then
                Return "One or more members have either a finish date or leave reason set but not both"
            End If
        Next

        ' Each pair is tried both ways, and only the finish date of the membership starting no
        ' later is checked. Finishing 1 Dec with the other starting 1 Dec passes, because the test
        ' is strictly greater; two memberships with the same start date are each checked.
        For Each _tblGroupMember In tblGroup.tblGroupMembers
            For Each _tblGroupMemberTest In tblGroup.tblGroupMembers
                ' Rows marked deleted take no part in the overlap test, and the ID test below
                ' stops a row being compared with itself.
                If _tblGroupMember.PupilId = _tblGroupMemberTest.PupilId AndAlso _tblGroupMember.ChangeTracker.State <> ObjectState.Deleted AndAlso _tblGroupMemberTest.ChangeTracker.State <> ObjectState.Deleted Then
                    If _tblGroupMember.GroupMemberID <> _tblGroupMemberTest.GroupMemberID Then
                        If _tblGroupMember.StartDate <= _tblGroupMemberTest.StartDate Then
                            If _tblGroupMember.FinishDate Is Nothing = False AndAlso _tblGroupMember.FinishDate > _tblGroupMemberTest.StartDate OrElse _tblGroupMember.FinishDate Is Nothing = True Then
                                Return _tblGroupMember.PupilFirstName & " " & _tblGroupMember.PupilLastName & " has two group memberships with overlapping dates"
                            End If
                        End If
                    End If
                End If
            Next
        Next

        ' Billing rows of every member are checked, including members marked deleted.
        If tblGroup.tblGroupMembers.SelectMany(Function(O) O.tblGroupMemberBillingPeriods).Any(Function(O) O.ActivityRate = Nothing) Then
            Return "One or more members have a period record with the charge missing"
        End If

        If tblGroup.tblGroupMembers.SelectMany(Function(O) O.tblGroupMemberBillingPeriods).Any(Function(O) O.Debtor = Nothing) Then
            Return "One or more members have a period record with the payer missing"
        End If

        ' A group offered online needs a default charge.
        If tblGroup.AvailableOnline = True AndAlso tblGroup.DefaultActivityRate Is Nothing Then
            Return "Please select a Default Charge to be used online for this group."
        End If

        Return ""

    End Function

    ''' <summary>
    ''' Returns the contact name of the fetched group, or "" when no group comes back.
    ''' </summary>
    Public Function GetGroupName(ByVal GroupID As Guid) As String
        Dim _tblGroup As tblGroup = GetGroup(GroupID)

        If _tblGroup Is Nothing Then
            GetGroupName = ""
        Else
            GetGroupName = _tblGroup.tblContact.ContactName
        End If
    End Function

    ''' <summary>
    ''' Runs the full check as a new member: every period the membership covers gets the given
    ''' payer, charge, remission and sponsor, and no rows are deleted.
    ''' </summary>
    Public Sub CreateNewMemberGroupDetails(ByVal tblBillingType As tblBillingType, ByVal tblGroupMember As tblGroupMember, ByVal PayerName As String, ByVal ActivityRate As Guid, ByVal Remission As Guid?, ByVal RemissionDsc As String, ByVal Sponsor As Guid?, ByVal SponsorDsc As String, ByVal PayerId As Guid)
        CheckGroupDetail(tblBillingType, tblGroupMember, Nothing, True, PayerName, ActivityRate, Remission, RemissionDsc, Sponsor, SponsorDsc, PayerId)
    End Sub
    ''' <summary>
    ''' Runs the full check with no edited row and newMember False. Existing rows keep their values,
    ''' missing periods copy the latest row, and rows outside the membership are marked deleted.
    ''' </summary>
    Public Sub CheckGroupDetail(ByVal tblBillingType As tblBillingType, ByVal tblGroupMember As tblGroupMember)
        CheckGroupDetail(tblBillingType, tblGroupMember, Nothing, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Makes the member's billing rows match the billing type's periods that overlap the
    ''' membership. A matching row is kept or updated, a missing one is added, and when newMember is
    ''' False any row not kept or added is marked deleted. tblGroupMemberBillingPeriod is the row
    ''' just edited, if any; its values flow forward to later periods.
    ''' </summary>
    Public Sub CheckGroupDetail(ByVal tblBillingType As tblBillingType, ByVal tblGroupMember As tblGroupMember, ByVal tblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod, ByVal newMember As Boolean, ByVal PayerName As String, ByVal ActivityRate As Guid, ByVal Remission As Guid?, ByVal RemissionDsc As String, ByVal Sponsor As Guid?, ByVal SponsorDsc As String, ByVal PayerId As Guid)

        Dim dr As tblBillingPeriod = Nothing
        If tblGroupMemberBillingPeriod IsNot Nothing Then
            ' dr is the billing type's period that the edited row belongs to; its FromDate marks
            ' where forward copying begins.
            dr = tblBillingType.tblBillingPeriods.Where(Function(tblBillingPeriod) tblBillingPeriod.BillingPeriod = tblGroupMemberBillingPeriod.BillingPeriod).FirstOrDefault
        End If

        Dim HasCurrentPeriod As tblGroupMemberBillingPeriod = Nothing
        ' badly formated code
        Dim CPcheck = (From _tblGroupMemberBillingPeriod In tblGroupMember.tblGroupMemberBillingPeriods Order By _tblGroupMemberBillingPeriod.BillingFromDate Descending Select _tblGroupMemberBillingPeriod).ToList
        If CPcheck.Count > 0 Then
            HasCurrentPeriod = CPcheck(0)
        End If

        Dim ParamEducation As tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)

        Dim PeriodUpdate As New List(Of Guid)

        For Each tblBillingPeriod In tblBillingType.tblBillingPeriods
            'Check if this period is active for group member
            If tblBillingPeriod.ToDate >= tblGroupMember.StartDate AndAlso (tblGroupMember.FinishDate Is Nothing OrElse tblGroupMember.FinishDate >= tblBillingPeriod.FromDate) Then
                Dim HadPeriod As Boolean = False

                'Check if period exists for membership
                For Each _tblGroupMemberBillingPeriod In tblGroupMember.tblGroupMemberBillingPeriods
                    If _tblGroupMemberBillingPeriod.BillingPeriod = tblBillingPeriod.BillingPeriod Then
                        HadPeriod = True
                        ' Recording the row's ID keeps it out of the delete pass below.
                        PeriodUpdate.Add(_tblGroupMemberBillingPeriod.GroupMemberBillingPeriod)

                        If newMember = True Then
                            _tblGroupMemberBillingPeriod.Debtor = PayerId
                            _tblGroupMemberBillingPeriod.PayerName = PayerName
                            _tblGroupMemberBillingPeriod.ActivityRate = ActivityRate
                            _tblGroupMemberBillingPeriod.Remission = Remission
                            _tblGroupMemberBillingPeriod.RemissionDsc = RemissionDsc
                            _tblGroupMemberBillingPeriod.Sponsor = Sponsor
                            _tblGroupMemberBillingPeriod.SponsorDsc = SponsorDsc
                        ElseIf tblGroupMemberBillingPeriod IsNot Nothing AndAlso tblGroupMemberBillingPeriod.ChangeTracker.State = ObjectState.Modified AndAlso dr IsNot Nothing AndAlso tblBillingPeriod.FromDate > dr.FromDate AndAlso _tblGroupMemberBillingPeriod.Status <> "I" AndAlso _tblGroupMemberBillingPeriod.Status <> "L" Then
                            _tblGroupMemberBillingPeriod.Debtor = tblGroupMemberBillingPeriod.Debtor
                            _tblGroupMemberBillingPeriod.PayerName = tblGroupMemberBillingPeriod.PayerName
                            _tblGroupMemberBillingPeriod.ActivityRate = tblGroupMemberBillingPeriod.ActivityRate
                            _tblGroupMemberBillingPeriod.Remission = tblGroupMemberBillingPeriod.Remission
                            _tblGroupMemberBillingPeriod.RemissionDsc = tblGroupMemberBillingPeriod.RemissionDsc
                            _tblGroupMemberBillingPeriod.Sponsor = tblGroupMemberBillingPeriod.Sponsor
                            _tblGroupMemberBillingPeriod.SponsorDsc = tblGroupMemberBillingPeriod.SponsorDsc
                        End If

                        'Need to know if the current period has been found
                        If HasCurrentPeriod Is Nothing Then
                            HasCurrentPeriod = _tblGroupMemberBillingPeriod
                        End If
                        ' Only the first row per billing period is kept. A second row for the same
                        ' period is never recorded, so the delete pass removes it when newMember
                        ' is False.
                        Exit For
                    End If
                Next

                If HadPeriod = False Then
                    'Add missing existing periods 
                    Try
                        Dim _tblGroupMemberBillingPeriod As New tblGroupMemberBillingPeriod
                        With _tblGroupMemberBillingPeriod
                            ' The new row joins the member's collection before its fields are set.
                            tblGroupMember.tblGroupMemberBillingPeriods.Add(_tblGroupMemberBillingPeriod)
                            .BillingPeriod = tblBillingPeriod.BillingPeriod
                            .BillingPeriodDsc = tblBillingPeriod.BillingPeriodDsc
                            .BillingPeriodYear = tblBillingPeriod.PeriodYear
                            .BillingFromDate = tblBillingPeriod.FromDate
                            .BillingPeriodNo = tblBillingPeriod.PeriodNo

                            ' The payer and charge come from the arguments for a new member, else
                            ' from the edited row, else from the latest row. With none of these
                            ' they stay unset, and ValidateGroup then reports the missing charge
                            ' and payer.
                            If newMember = True Then
                                .Debtor = PayerId
                                .PayerName = PayerName
                                .ActivityRate = ActivityRate
                                .Remission = Remission
                                .RemissionDsc = RemissionDsc
                                .Sponsor = Sponsor
                                .SponsorDsc = SponsorDsc
                            ElseIf tblGroupMemberBillingPeriod IsNot Nothing Then
                                .Debtor = tblGroupMemberBillingPeriod.Debtor
                                .PayerName = tblGroupMemberBillingPeriod.PayerName
                                .ActivityRate = tblGroupMemberBillingPeriod.ActivityRate
                                .Remission = tblGroupMemberBillingPeriod.Remission
                                .RemissionDsc = tblGroupMemberBillingPeriod.RemissionDsc
                                .Sponsor = tblGroupMemberBillingPeriod.Sponsor
                                .SponsorDsc = tblGroupMemberBillingPeriod.SponsorDsc
                            ElseIf HasCurrentPeriod IsNot Nothing Then
                                .Debtor = HasCurrentPeriod.Debtor
                                .PayerName = HasCurrentPeriod.PayerName
                                .ActivityRate = HasCurrentPeriod.ActivityRate
                                .Remission = HasCurrentPeriod.Remission
                                .RemissionDsc = HasCurrentPeriod.RemissionDsc
                                .Sponsor = HasCurrentPeriod.Sponsor
                                .SponsorDsc = HasCurrentPeriod.SponsorDsc
                            End If
                            ' The new row's ID is recorded so the delete pass keeps it. An
                            ' exception while adding a row is caught and ignored, and the loop
                            ' goes on to the next period.
                            PeriodUpdate.Add(.GroupMemberBillingPeriod)
                        End With
                    Catch ex As Exception

                    End Try
                End If
            End If
        Next

        Dim DeleteList As New List(Of Guid)

        'Now clean out any rouge entries that do not equal the Billing Prody Delete List
        If newMember = False Then
            For Each _tblGroupMemberBillingPeriod In tblGroupMember.tblGroupMemberBillingPeriods
                If PeriodUpdate.Contains(_tblGroupMemberBillingPeriod.GroupMemberBillingPeriod) = False Then
                    DeleteList.Add(_tblGroupMemberBillingPeriod.GroupMemberBillingPeriod)
                End If
            Next

            For Each _groupPeriod In DeleteList
                ' Single throws if the ID matches no row or more than one.
                tblGroupMember.tblGroupMemberBillingPeriods.Where(Function(O) O.GroupMemberBillingPeriod = _groupPeriod).Single.MarkAsDeleted()
            Next
        End If

    End Sub

    ''' <summary>
    ''' Rechecks every membership on every group that uses the billing type, then saves each group.
    ''' The three delegates are called through DynamicInvoke, so they must take one argument: a
    ''' String for the status text and an Int32 for the maximum and the progress count.
    ''' </summary>
    Public Sub CheckBillingTypeGroupDetail(ByVal UpdateContext As UpdateContext, ByVal BillingTypeID As Guid, ByVal dSetProgressMaximum As [Delegate], ByVal dUpdateProgress As [Delegate], ByVal dSetStatusText As [Delegate])

        dSetStatusText.DynamicInvoke("Reading Group Data...")

        Dim tblBillingType As tblBillingType

        Using billingTypeMgr As New BillingType(ConnectionKey)
            tblBillingType = billingTypeMgr.GetBillingType(BillingTypeID)
        End Using

        Dim GroupList As List(Of tblGroup) = GetGroupsByBillingType(BillingTypeID)

        If GroupList.Count > 0 Then

            dSetStatusText.DynamicInvoke("Processing Group Data...")

            ' The first progress bar counts memberships across all groups, and the second counts
            ' groups.
            Dim _totalMembers As Int32 = GroupList.SelectMany(Function(o) o.tblGroupMembers).Count

            dSetProgressMaximum.DynamicInvoke(_totalMembers)
            Dim RecordsRead As Int32 = 0

            For Each _tblGroup In GroupList
                For Each _tblGroupMember In _tblGroup.tblGroupMembers
                    ' Every member is checked in memory before any group is saved, and each group
                    ' is then saved through UpdateGroup, which sends the group and its changed
                    ' memberships.
                    CheckGroupDetail(tblBillingType, _tblGroupMember)
                    RecordsRead += 1
                    dUpdateProgress.DynamicInvoke(RecordsRead)
                Next
            Next

            dSetStatusText.DynamicInvoke("Updating Group Data...")

            dSetProgressMaximum.DynamicInvoke(GroupList.Count)
            RecordsRead = 0

            For Each _tblGroup In GroupList
                RecordsRead += 1
                dUpdateProgress.DynamicInvoke(RecordsRead)
                UpdateGroup(UpdateContext, _tblGroup)
            Next

            dSetStatusText.DynamicInvoke("Group Data Updated.")
        End If
    End Sub

    Public Function GetGroupsByBillingType(ByVal BillingType As Guid) As List(Of tblGroup)
        GetGroupsByBillingType = Nothing
        ' The service result is copied into a new List, so callers can add to or remove from it
        ' freely.
        GetGroupsByBillingType = New List(Of tblGroup)(MyBase.Client.GetGroupsByBillingType(ConnectionKey, BillingType))
    End Function

    ''' <summary>
    ''' Adds a credit prompt to tmpCredit for each invoiced billing row that the finish date cuts
    ''' into. Nothing is saved here. Each call opens a billing-type manager, and for period type "T"
    ''' it fetches each row's billing period separately.
    ''' </summary>
    Public Sub CheckFinishDate(ByVal tmpCredit As List(Of DLCredit.TempCredit), ByVal tblGroupMember As tblGroupMember, ByVal tblParameterEducation As tblParameterEducation, ByVal FinishDate As Date)
        Using billingTypeMgr As New BillingType(ConnectionKey)
            Dim tblBillingType As tblBillingType = billingTypeMgr.GetBillingType(tblGroupMember.tblGroup.BillingType)

            For Each _tblGroupMemberBillingPeriod In tblGroupMember.tblGroupMemberBillingPeriods
                Dim StartDate, EndDate As Date
                ' With period type "T", the dates come from the stored billing period. Otherwise a
                ' row spans one academic year.
                If tblBillingType.PeriodType = "T" Then
                    Dim tblBillingPeriod As tblBillingPeriod = billingTypeMgr.GetBillingPeriod(_tblGroupMemberBillingPeriod.BillingPeriod)
                    StartDate = tblBillingPeriod.FromDate
                    EndDate = tblBillingPeriod.ToDate
                Else
                    ' With StartAcademicYearMonth 9 and BillingPeriodYear Y, the span runs from 1
                    ' Sep of Y to 31 Aug of Y+1.
                    StartDate = New Date(_tblGroupMemberBillingPeriod.BillingPeriodYear, tblParameterEducation.StartAcademicYearMonth, 1)
                    EndDate = New Date(_tblGroupMemberBillingPeriod.BillingPeriodYear + 1, tblParameterEducation.StartAcademicYearMonth, 1).AddDays(-1)
                End If

                ' Finishing before the period starts means the whole period falls after the member
                ' leaves. A row qualifies only with Status "I" and an invoice transaction ID.
                If FinishDate < StartDate Then
                    If _tblGroupMemberBillingPeriod.Status = "I" AndAlso _tblGroupMemberBillingPeriod.InvoiceTransID.HasValue Then
                        tmpCredit.Add(New DLCredit.TempCredit() With {.CreditText = "Member: " & tblGroupMember.PupilFirstName & " " & tblGroupMember.PupilLastName & " has been invoiced for " & Format(StartDate, "dd-MMM-yyyy") & "-" & Format(EndDate, "dd-MMM-yyyy") & ", but finishes before the this period starts." & vbNewLine & vbNewLine & " Do you wish to raise a credit?",
                    .Debtor = _tblGroupMemberBillingPeriod.Debtor, .FinishDate = FinishDate, .InvoiceId = _tblGroupMemberBillingPeriod.InvoiceTransID, .PayerName = _tblGroupMemberBillingPeriod.PayerName, .BillingPeriod = _tblGroupMemberBillingPeriod.BillingPeriod, .BillingPeriodFromDate = StartDate, .BillingPeriodToDate = EndDate, .BillingType = tblGroupMember.tblGroup.BillingType, .SourceId = tblGroupMember.GroupMemberID, .SourceType = TransactionSource.Group, .Value = _tblGroupMemberBillingPeriod.GoodsValue + _tblGroupMemberBillingPeriod.VATValue})
                    End If

                ElseIf FinishDate < EndDate Then

                    ' Finishing inside the period gives the same prompt with other wording. A
                    ' finish date equal to EndDate, or later, adds nothing. In both branches Value
                    ' is the row's full goods plus VAT.
                    If _tblGroupMemberBillingPeriod.Status = "I" AndAlso _tblGroupMemberBillingPeriod.InvoiceTransID.HasValue Then
                        tmpCredit.Add(New DLCredit.TempCredit() With {.CreditText = "Member: " & tblGroupMember.PupilFirstName & " " & tblGroupMember.PupilLastName & " has been invoiced for " & Format(StartDate, "dd-MMM-yyyy") & "-" & Format(EndDate, "dd-MMM-yyyy") & ", but finishes before the end of this period." & vbNewLine & vbNewLine & " Do you wish to raise a credit?",
                  .Debtor = _tblGroupMemberBillingPeriod.Debtor, .FinishDate = FinishDate, .InvoiceId = _tblGroupMemberBillingPeriod.InvoiceTransID, .PayerName = _tblGroupMemberBillingPeriod.PayerName, .BillingPeriod = _tblGroupMemberBillingPeriod.BillingPeriod, .BillingPeriodFromDate = StartDate, .BillingPeriodToDate = EndDate, .BillingType = tblGroupMember.tblGroup.BillingType, .SourceId = tblGroupMember.GroupMemberID, .SourceType = TransactionSource.Group, .Value = _tblGroupMemberBillingPeriod.GoodsValue + _tblGroupMemberBillingPeriod.VATValue})
                    End If

                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Returns group lookup rows, leaving out archived groups unless IncludeArchive is True.
    ''' </summary>
    Public Function GroupLookup(ByVal IncludeArchive As Boolean) As List(Of dtoGroupLookup)

        Dim DataObject As DataObjectLookupBase(Of dtoGroupLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoGroupLookup)(ConnectionKey)

        ''Get Lookup from cache
        If ConnectorSharedData.isTortenixLive = False Then DataObject = LookupBase.GetLookupCache("Group")

        ' The cache is read and written only when the live flag on ConnectorSharedData is False.
        ' In live mode every call goes to the service.
        If DataObject Is Nothing Then
            ''Get Lookup from service
            DataObject = MyBase.Client.GroupLK(ConnectionKey)

            ''Cache new lookup for 24 hours
            If ConnectorSharedData.isTortenixLive = False Then LookupBase.SaveLookupCache(DataObject)
        End If

        ' The filter keeps rows whose Archive column equals False. It is applied after the cache
        ' step, so the cached copy holds all groups.
        If IncludeArchive = False Then DataObject.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.cEquals, False)

        GroupLookup = DataObject.GetFilteredLookupList

    End Function


End Class
