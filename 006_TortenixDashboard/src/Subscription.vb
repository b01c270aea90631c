' Client-side wrapper around the subscription WCF service. It loads, validates and saves
' subscriptions, members and applications, and keeps each member's billing-period rows in step
' with the billing type and the member's start and finish dates. It also lists credits to offer
' when a member finishes early and builds invoices and receipts for subscription applications.
' Every call passes the inherited ConnectionKey to the service and to the helper clients opened in
' Using blocks. Edits rely on change tracking: entities are loaded and tracked, changed in memory,
' then sent by UpdateSubscription only when HasChanges, after which all changes are accepted.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Typed to the subscription contract, the base class supplies the client proxy and the
''' ConnectionKey that every method below uses; neither is declared in this class.
''' </summary>
Public Class Subscription : Inherits DashboardWCFClientBase(Of IDataAccess.ISubscription)

    ''' <summary>
    ''' The connection context is handed to the base and reused for every service call and for each
    ''' helper client created inside this class.
    ''' </summary>
    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    ''' <summary>
    ''' The address is resolved on each call from the service name "Subscription" and the area
    ''' "Education", so the endpoint follows whatever the cloud service resolver returns at that
    ''' moment.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("Subscription", "Education"))
    End Function

#Region "WCF Client Updates"
    ''' <summary>
    ''' Progress carries a stage label with a maximum and a current record count; Message carries
    ''' text and a pupil id.
    ''' </summary>
    Public Event Progress(Stage As String, MaxRecords As Integer, CurRecord As Integer)
    Public Event Message(Msg As String, PupilID As Integer)


#End Region


#Region "Subscriptions"

    ''' <summary>
    ''' Tracking starts right after loading so later edits are recorded and UpdateSubscription can
    ''' tell from HasChanges whether a save is needed. On failure the error text is shown in a
    ''' message box and then rethrown, so callers still receive the exception.
    ''' </summary>
    Public Function GetSubscription(ByVal SubscriptionID As Guid) As tblSubscription
        Dim tblSubscription As tblSubscription
        Try
            tblSubscription = Client.GetSubscription(ConnectionKey, SubscriptionID)
            tblSubscription.StartTrackingAll
            Return tblSubscription
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The service is called only when something changed, but AcceptAllChanges runs either way and
    ''' clears the tracked state. If the service call throws, AcceptAllChanges is skipped and the
    ''' pending changes stay on the object for a retry.
    ''' </summary>
    Public Sub UpdateSubscription(ByVal UpdateContext As UpdateContext, ByVal tblSubscription As tblSubscription)
        If tblSubscription.HasChanges Then
            client.UpdateSubscription(ConnectionKey, UpdateContext, tblSubscription)
        End If

        tblSubscription.AcceptAllChanges()
    End Sub
    ''' <summary>
    ''' Same save pattern as UpdateSubscription: send only when changed, then accept changes; a
    ''' throwing service call leaves the changes pending.
    ''' </summary>
    Public Sub UpdateSubscriptionApplication(UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblSubscriptionApplication As tblSubscriptionApplication)
        If tblSubscriptionApplication.HasChanges Then
            client.UpdateSubscriptionApplication(ConnectionKey, UpdateContext, tblSubscriptionApplication)
        End If

        tblSubscriptionApplication.AcceptAllChanges()
    End Sub
    ''' <summary>
    ''' Returns the first problem found as a message, or an empty string when the subscription
    ''' passes every check. A Nothing Name would throw at Trim.
    ''' </summary>
    Public Function ValidateSubscription(ByVal tblSubscription As tblSubscription) As String

        If tblSubscription.Name.Trim = "" Then
            Return "Please enter the Subscription's name"
        End If

        ' Members marked deleted are ignored. Finish date and leave reason must be set together or
        ' left out together. For example, a member with a FinishDate but no LeaveReason fails, and
        ' the message names that pupil.
        For Each tblSubscriptionMember As tblSubscriptionMember In tblSubscription.tblSubscriptionMembers
            If tblSubscriptionMember.ChangeTracker.State <> ObjectState.Deleted AndAlso ((Not tblSubscriptionMember.LeaveReason.HasValue AndAlso tblSubscriptionMember.FinishDate.HasValue) OrElse (tblSubscriptionMember.LeaveReason.HasValue AndAlso Not tblSubscriptionMember.FinishDate.HasValue)) Then
                Return "One or more members have either a finish date or leave reason set but not both: " & tblSubscriptionMember.PupilName
            End If
        Next

        ' Every ordered pair of live members is compared. A pair counts only for the same PupilID
        ' with different member ids, and only when the first starts strictly earlier; the reverse
        ' order is covered when the loops swap roles. A finish date equal to the later start is
        ' allowed. Two rows with the same StartDate are never flagged, because neither is earlier.
        For Each tblSubscriptionMember1 As tblSubscriptionMember In tblSubscription.tblSubscriptionMembers
            For Each tblSubscriptionMember2 As tblSubscriptionMember In tblSubscription.tblSubscriptionMembers
                If tblSubscriptionMember1.ChangeTracker.State <> ObjectState.Deleted AndAlso tblSubscriptionMember2.ChangeTracker.State <> ObjectState.Deleted AndAlso tblSubscriptionMember1.PupilID = tblSubscriptionMember2.PupilID AndAlso tblSubscriptionMember1.SubscriptionMemberId <> tblSubscriptionMember2.SubscriptionMemberId Then
                    ' Example: row A runs from 1 September to 31 December and row B starts 1
                    ' December. A is earlier, and A's finish is after B's start, so the overlap
                    ' message is returned. A row with no finish date overlaps any later row for
                    ' that pupil.
                    If tblSubscriptionMember1.StartDate < tblSubscriptionMember2.StartDate Then
                        If (Not tblSubscriptionMember1.FinishDate.HasValue OrElse tblSubscriptionMember1.FinishDate > tblSubscriptionMember2.StartDate) Then
                            Return "One or More Pupils have two subscriptions with overlapping dates: " & tblSubscriptionMember1.PupilName
                        End If

                    End If
                End If

            Next

        Next

        ' An empty result is how callers recognise a valid subscription.
        Return ""
    End Function
    ''' <summary>
    ''' The whole subscription is loaded through GetSubscription, with tracking started, only to
    ''' read Name. Load errors surface through that method's message box and rethrow.
    ''' </summary>
    Public Function GetSubscriptionName(ByVal SubscriptionID As Guid) As String
        Using Subscription As New Subscription(ConnectionKey)
            Return GetSubscription(SubscriptionID).Name
        End Using
    End Function
    ''' <summary>
    ''' Attaches the service's member rows to a subscription already in memory. Tracking is stopped
    ''' on the subscription and on each member before the Add calls, so attaching loaded rows is not
    ''' recorded as a change. It is restarted afterwards, so only later edits count toward
    ''' HasChanges.
    ''' </summary>
    Public Sub GetSubscriptionMembers(ByVal tblSubscription As tblSubscription)
        Dim tblSubscriptionMembers As New List(Of tblSubscriptionMember)
        tblSubscriptionMembers = client.GetSubscriptionMembers(ConnectionKey, tblSubscription.SubscriptionId).ToList
        tblSubscription.StopTrackingAll()
        For Each tblSubscriptionMember In tblSubscriptionMembers
            tblSubscriptionMember.StopTracking()
            tblSubscription.tblSubscriptionMembers.Add(tblSubscriptionMember)
        Next
        tblSubscription.StartTrackingAll()

    End Sub

    ''' <summary>
    ''' Returns the membership rows the service holds for one pupil; no tracking is started on them.
    ''' </summary>
    Public Function GetPupilSubscriptions(ByVal PupilID As Guid) As List(Of tblSubscriptionMember)
        Dim tblSubscriptionMembers As New List(Of tblSubscriptionMember)
        tblSubscriptionMembers = client.GetPupilSubscription(ConnectionKey, PupilID).ToList
        Return tblSubscriptionMembers
    End Function
    ''' <summary>
    ''' Delegates to the three-key overload, passing Nothing (the default Guid value) for both the
    ''' subscription and the billing type.
    ''' </summary>
    Public Function GetSubscriptionMemberByPupilId(ByVal PupilId As Guid) As tblSubscriptionMember
        Return GetSubscriptionMember(Nothing, PupilId, Nothing)
    End Function
    ''' <summary>
    ''' Unlike GetSubscription, this returns the row as received, with no tracking started and no
    ''' message box on failure.
    ''' </summary>
    Public Function GetSubscriptionMember(ByVal SubscriptionMemberID As Guid) As tblSubscriptionMember
        Dim tblSubscriptionMember As tblSubscriptionMember = Nothing

            tblSubscriptionMember = client.GetSubscriptionMemberByMemberID(ConnectionKey, SubscriptionMemberID)

        Return tblSubscriptionMember
    End Function
    ''' <summary>
    ''' All three keys are passed straight to the service, and its result is returned unchanged.
    ''' </summary>
    Public Function GetSubscriptionMember(ByVal Subscription As Guid, ByVal PupilId As Guid, ByVal BillingType As Guid) As tblSubscriptionMember
        Dim tblSubscriptionMember As tblSubscriptionMember = Nothing
        tblSubscriptionMember = client.GetSubscriptionMember(Me.ConnectionKey, Subscription, PupilId, BillingType)
        Return tblSubscriptionMember
    End Function


    ''' <summary>
    ''' New-member mode of the core routine. Every billing period in the member's date range,
    ''' whether matched or created, gets the supplied payer, rate, remission and sponsor values.
    ''' Rows outside the range are not deleted in this mode.
    ''' </summary>
    Public Sub CreateNewMemberSubscriptionDetails(ByVal tblBillingType As tblBillingType, ByVal tblSubscriptionMember As tblSubscriptionMember, PayerName As String, ActivityRate As Guid, Remission As Guid?, RemissionDsc As String, Sponsor As Guid?, SponsorDsc As String, PayerId As Guid)

        CheckSubscriptionDetail(tblBillingType, tblSubscriptionMember, Nothing, True, PayerName, ActivityRate, Remission, RemissionDsc, Sponsor, SponsorDsc, PayerId)

    End Sub
    ''' <summary>
    ''' Existing-member mode of the core routine, with no template row. Created periods take payer
    ''' details from the last matched row or from the latest existing row, and rows outside the
    ''' member's date range are marked deleted.
    ''' </summary>
    Public Sub CheckSubscriptionDetail(ByVal tblBillingType As tblBillingType, ByVal tblSubscriptionMember As tblSubscriptionMember)
        CheckSubscriptionDetail(tblBillingType, tblSubscriptionMember, Nothing, False)
    End Sub
    ''' <summary>
    ''' Recalculates and saves billing-period rows for every subscription of one billing type. Each
    ''' delegate is called through DynamicInvoke with exactly one argument, so its signature must
    ''' take a String for status text or an Integer for the progress values. When no subscription
    ''' uses the billing type, only the first status text is shown.
    ''' </summary>
    Public Sub CheckBillingTypeSubscriptionDetail(ByVal UpdateContext As UpdateContext, ByVal BillingTypeID As Guid, dSetProgressMaximum As [Delegate], dUpdateProgress As [Delegate], dSetStatusText As [Delegate])
        Dim tblBillingType As tblBillingType
        Dim tblSubscriptionMember As tblSubscriptionMember
        Dim Count As Integer
        Dim tblSubscriptions As List(Of tblSubscription)

        dSetStatusText.DynamicInvoke("Reading Subscription Data...")

        ' The helper client is disposed once the billing type is loaded; its billing periods are
        ' what every member is checked against.
        Using tmpBillingType As New BillingType(ConnectionKey)


            tblBillingType = tmpBillingType.GetBillingType(BillingTypeID)
        End Using
        Count = 0
        tblSubscriptions = GetSubscriptionByBillingType(BillingTypeID)

        If tblSubscriptions.Count > 0 Then
            dSetStatusText.DynamicInvoke("Processing Subscription Data...")
            ' The first pass counts all members across all subscriptions. For example,
            ' subscriptions with 4, 0 and 2 members give a progress maximum of 6.
            dSetProgressMaximum.DynamicInvoke(tblSubscriptions.SelectMany(Function(o) o.tblSubscriptionMembers).Count)
            dUpdateProgress.DynamicInvoke(Count)

            For Each tblSubscription As tblSubscription In tblSubscriptions
                For Each tblSubscriptionMember In tblSubscription.tblSubscriptionMembers
                    ' Only in-memory rows change here (added rows and deletion marks). Nothing
                    ' reaches the service until the second pass.
                    CheckSubscriptionDetail(tblBillingType, tblSubscriptionMember)
                    Count += 1
                    dUpdateProgress.DynamicInvoke(Count)
                Next
            Next
            dSetStatusText.DynamicInvoke("Updating Subscription Data...")
            ' The second pass reports one step per subscription, so the maximum switches to the
            ' subscription count.
            dSetProgressMaximum.DynamicInvoke(tblSubscriptions.Count)
            Count = 0
            For Each tblSubscription In tblSubscriptions
                Count += 1
                dUpdateProgress.DynamicInvoke(Count)
                ' Subscriptions whose tracked state shows no change are skipped by
                ' UpdateSubscription. An exception ends the loop, and the remaining subscriptions
                ' are not saved.
                UpdateSubscription(UpdateContext, tblSubscription)
            Next
            dSetStatusText.DynamicInvoke("Subscription Data Updated.")
        End If
    End Sub
    ''' <summary>
    ''' The service result is copied into a new List so callers get an indexable, countable
    ''' collection.
    ''' </summary>
    Public Function GetSubscriptionByBillingType(ByVal BillingType As Guid) As List(Of tblSubscription)
        Dim tblSubscriptions As List(Of tblSubscription)
        tblSubscriptions = New List(Of tblSubscription)(client.GetSubscriptionsByBillingType(ConnectionKey, BillingType))


        Return tblSubscriptions
    End Function
    ''' <summary>
    ''' The core routine aligns a member's billing-period rows with the billing type's periods that
    ''' overlap the member's dates. Missing rows are created, and payer details are copied onto
    ''' them. The tblSubscriptionMemberBillingPeriod parameter doubles as a running template: after
    ''' each match it is replaced by the matched row, which carries details forward to later created
    ''' rows.
    ''' </summary>
    Private Sub CheckSubscriptionDetail(ByVal tblBillingType As tblBillingType, ByVal tblSubscriptionMember As tblSubscriptionMember, tblSubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod, newMember As Boolean, Optional PayerName As String = Nothing, Optional ActivityRate As Guid = Nothing, Optional Remission As Guid? = Nothing, Optional RemissionDsc As String = Nothing, Optional Sponsor As Guid? = Nothing, Optional SponsorDsc As String = Nothing, Optional PayerId As Guid = Nothing)

        Dim tblBillingPeriod As tblBillingPeriod
        Dim MaxBillingPeriodsInSubscriptionMember As tblSubscriptionMemberBillingPeriod = Nothing
        Dim BillingPeriods As List(Of System.Guid)
        Dim BillingPeriodsToDelete As List(Of System.Guid)
        Dim SubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod
        Dim tblParameterEducation As tblParameterEducation
        Dim ExistingBillingPeriod As DataRow = Nothing


        ' Both public overloads pass Nothing for the template row, so ExistingBillingPeriod stays
        ' Nothing for them and the copy-forward branch that depends on it is not taken.
        If tblSubscriptionMemberBillingPeriod IsNot Nothing Then
            ExistingBillingPeriod = tblBillingType.tblBillingPeriods.Where(Function(_tblBillingPeriod) (_tblBillingPeriod.BillingPeriod = tblSubscriptionMemberBillingPeriod.BillingPeriod))
        End If

        ' Finds the existing row with the latest BillingFromDate. It is the fallback source of
        ' payer details when no template row is available. With no existing rows it stays Nothing;
        ' on a tie the first row in sort order is kept, because the comparison is strict.
        For Each SubscriptionMemberBillingPeriod In tblSubscriptionMember.tblSubscriptionMemberBillingPeriods.OrderBy(Function(_tblSubscriptionMemberBillingPeriod) _tblSubscriptionMemberBillingPeriod.BillingFromDate).Select(Function(_tblSubscriptionMemberBillingPeriod) _tblSubscriptionMemberBillingPeriod).ToList

            If MaxBillingPeriodsInSubscriptionMember Is Nothing OrElse SubscriptionMemberBillingPeriod.BillingFromDate > MaxBillingPeriodsInSubscriptionMember.BillingFromDate Then
                MaxBillingPeriodsInSubscriptionMember = SubscriptionMemberBillingPeriod
            End If
        Next

        tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)


        ' Collects the ids of member rows that belong to an in-range period, whether kept or
        ' created. In existing-member mode, any row whose id is missing from this list is marked
        ' deleted at the end.
        BillingPeriods = New List(Of System.Guid)

        For Each tblBillingPeriod In tblBillingType.tblBillingPeriods
            ' Inclusive overlap test. For example, a member from 15 October to 10 January overlaps
            ' the September–December and January–March periods, but not April–July, because 10
            ' January is before its FromDate. A member with no finish date overlaps every period
            ' ending on or after the start date.
            If tblBillingPeriod.ToDate >= tblSubscriptionMember.StartDate AndAlso (Not tblSubscriptionMember.FinishDate.HasValue OrElse tblSubscriptionMember.FinishDate >= tblBillingPeriod.FromDate) Then
                Dim Found As Boolean = False
                ' Rows are matched by BillingPeriod id, and only the first match is used because
                ' of Exit For.
                For Each SubscriptionMemberBillingPeriod In tblSubscriptionMember.tblSubscriptionMemberBillingPeriods
                    If SubscriptionMemberBillingPeriod.BillingPeriod = tblBillingPeriod.BillingPeriod Then

                        Found = True
                        BillingPeriods.Add(SubscriptionMemberBillingPeriod.SubscriptionMemberBillingPeriod)
                        ' New-member mode always overwrites the matched row's payer details with
                        ' the supplied values, even when the row already had some.
                        If newMember Then

                            SubscriptionMemberBillingPeriod.Debtor = PayerId
                            SubscriptionMemberBillingPeriod.PayerName = PayerName
                            SubscriptionMemberBillingPeriod.ActivityRate = ActivityRate
                            SubscriptionMemberBillingPeriod.Remission = Remission
                            SubscriptionMemberBillingPeriod.RemissionDsc = RemissionDsc
                            SubscriptionMemberBillingPeriod.Sponsor = Sponsor
                            SubscriptionMemberBillingPeriod.SponsorDsc = SponsorDsc
                        ElseIf tblSubscriptionMemberBillingPeriod IsNot Nothing AndAlso tblSubscriptionMemberBillingPeriod.ChangeTracker.State = ObjectState.Modified AndAlso ExistingBillingPeriod IsNot Nothing AndAlso tblBillingPeriod.FromDate > ExistingBillingPeriod("FromDate") AndAlso SubscriptionMemberBillingPeriod.Status <> "I" AndAlso SubscriptionMemberBillingPeriod.Status <> "L" Then
                            SubscriptionMemberBillingPeriod.Debtor = tblSubscriptionMemberBillingPeriod.Debtor
                            SubscriptionMemberBillingPeriod.PayerName = tblSubscriptionMemberBillingPeriod.PayerName
                            SubscriptionMemberBillingPeriod.ActivityRate = tblSubscriptionMemberBillingPeriod.ActivityRate
                            SubscriptionMemberBillingPeriod.Remission = tblSubscriptionMemberBillingPeriod.Remission
                            SubscriptionMemberBillingPeriod.RemissionDsc = tblSubscriptionMemberBillingPeriod.RemissionDsc
                            SubscriptionMemberBillingPeriod.Sponsor = tblSubscriptionMemberBillingPeriod.Sponsor
                            SubscriptionMemberBillingPeriod.SponsorDsc = tblSubscriptionMemberBillingPeriod.SponsorDsc
                        End If
                        ' The matched row becomes the template for any period created after it.
                        ' Periods are visited in the order tblBillingType.tblBillingPeriods gives,
                        ' which is not sorted here, so "after" follows that order.
                        tblSubscriptionMemberBillingPeriod = SubscriptionMemberBillingPeriod

                        Exit For
                    End If
                Next
                If Not Found Then
                    ' The new row is added to the member's collection before its fields are
                    ' filled. Its period id, description, year, start date and number are copied
                    ' from the billing period.
                    Dim SubscriptionMembers As New tblSubscriptionMemberBillingPeriod
                    With SubscriptionMembers
                        tblSubscriptionMember.tblSubscriptionMemberBillingPeriods.Add(SubscriptionMembers)
                        .BillingPeriod = tblBillingPeriod.BillingPeriod
                        .BillingPeriodDsc = tblBillingPeriod.BillingPeriodDsc
                        .BillingPeriodYear = tblBillingPeriod.PeriodYear
                        .BillingFromDate = tblBillingPeriod.FromDate
                        .BillingPeriodNo = tblBillingPeriod.PeriodNo
                        ' Payer details come, in order of preference, from the supplied new-member
                        ' values, then the latest matched row (template), then the member's latest
                        ' existing row. If none applies, they are left unset. Created rows never
                        ' become the template, so a run of new rows all copy from the same matched
                        ' row.
                        If newMember Then

                            .Debtor = PayerId
                            .PayerName = PayerName
                            .ActivityRate = ActivityRate
                            .Remission = Remission
                            .RemissionDsc = RemissionDsc
                            .Sponsor = Sponsor
                            .SponsorDsc = SponsorDsc
                        ElseIf tblSubscriptionMemberBillingPeriod IsNot Nothing Then
                            .Debtor = tblSubscriptionMemberBillingPeriod.Debtor
                            .PayerName = tblSubscriptionMemberBillingPeriod.PayerName
                            .ActivityRate = tblSubscriptionMemberBillingPeriod.ActivityRate
                            .Remission = tblSubscriptionMemberBillingPeriod.Remission
                            .RemissionDsc = tblSubscriptionMemberBillingPeriod.RemissionDsc
                            .Sponsor = tblSubscriptionMemberBillingPeriod.Sponsor
                            .SponsorDsc = tblSubscriptionMemberBillingPeriod.SponsorDsc
                        ElseIf MaxBillingPeriodsInSubscriptionMember IsNot Nothing Then
                            .Debtor = MaxBillingPeriodsInSubscriptionMember.Debtor
                            .PayerName = MaxBillingPeriodsInSubscriptionMember.PayerName
                            .ActivityRate = MaxBillingPeriodsInSubscriptionMember.ActivityRate
                            .Remission = MaxBillingPeriodsInSubscriptionMember.Remission
                            .RemissionDsc = MaxBillingPeriodsInSubscriptionMember.RemissionDsc
                            .Sponsor = MaxBillingPeriodsInSubscriptionMember.Sponsor
                            .SponsorDsc = MaxBillingPeriodsInSubscriptionMember.SponsorDsc
                        End If
                        BillingPeriods.Add(SubscriptionMembers.SubscriptionMemberBillingPeriod)

                    End With
                End If
            End If
        Next

        BillingPeriodsToDelete = New List(Of System.Guid)
        ' Deletion runs only in existing-member mode. Ids are collected first and marked
        ' afterwards, which keeps the enumeration of the collection separate from MarkAsDeleted.
        ' Single throws if two rows share the same id.
        If newMember = False Then
            For Each BillingPeriod As tblSubscriptionMemberBillingPeriod In tblSubscriptionMember.tblSubscriptionMemberBillingPeriods
                If Not BillingPeriods.Contains(BillingPeriod.SubscriptionMemberBillingPeriod) Then
                    BillingPeriodsToDelete.Add(BillingPeriod.SubscriptionMemberBillingPeriod)
                End If
            Next
            For Each BillingPeriodToDelete As Guid In BillingPeriodsToDelete
                tblSubscriptionMember.tblSubscriptionMemberBillingPeriods.Where(Function(O As tblSubscriptionMemberBillingPeriod) O.SubscriptionMemberBillingPeriod = BillingPeriodToDelete).Single.MarkAsDeleted()
            Next

        End If

    End Sub


    ''' <summary>
    ''' For each member billing row with status "I" that extends past FinishDate, a TempCredit
    ''' prompt is appended to tmpCredit. The list is only appended to, so callers can collect
    ''' prompts across several members; nothing is saved here.
    ''' </summary>
    Public Sub CheckFinishDate(tmpCredit As List(Of DLCredit.TempCredit), tblSubscriptionMember As tblSubscriptionMember, tblParameterEducation As tblParameterEducation, FinishDate As Date)
        Dim tblBillingPeriod As tblBillingPeriod

        ' The helper client stays open for the whole loop, because periods of type "T" need a
        ' GetBillingPeriod call for every row.
        Using BillingType As New BillingType(ConnectionKey)
            Dim tblBillingType As tblBillingType = BillingType.GetBillingType(tblSubscriptionMember.tblSubscription.BillingType)
            For Each SubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod In tblSubscriptionMember.tblSubscriptionMemberBillingPeriods
                Dim FromDate As Date
                Dim ToDate As Date
                If tblBillingType.PeriodType = "T" Then
                    tblBillingPeriod = BillingType.GetBillingPeriod(SubscriptionMemberBillingPeriod.BillingPeriod)
                    FromDate = tblBillingPeriod.FromDate
                    ToDate = tblBillingPeriod.ToDate

                Else
                    ' Other period types use a whole academic year. Year Y with
                    ' StartAcademicYearMonth 9 gives 1 September of Y through 31 August of Y+1,
                    ' because the following year's start minus one day is the last day.
                    FromDate = New Date(SubscriptionMemberBillingPeriod.BillingPeriodYear, tblParameterEducation.StartAcademicYearMonth, 1)
                    ToDate = New Date(SubscriptionMemberBillingPeriod.BillingPeriodYear + 1, tblParameterEducation.StartAcademicYearMonth, 1).AddDays(-1)
                End If
                ' If the member finishes before the period starts, the entire period is after the
                ' finish date. If it finishes before ToDate, the period is partly after it. A
                ' finish on or after ToDate adds nothing. Both prompts carry the row's full
                ' GoodsValue plus VATValue, so any proration is left to whoever handles the
                ' credit.
                If FinishDate < FromDate Then

                    If SubscriptionMemberBillingPeriod.Status = "I" Then
                        tmpCredit.Add(New DLCredit.TempCredit() With {.CreditText = String.Format("Member: {0} has been invoiced for {1}-{2}, but finishes before the this period starts.{3}{3} Do you wish to raise a credit?", tblSubscriptionMember.PupilName, Format(FromDate, "dd-MMM-yyyy"), Format(ToDate, "dd-MMM-yyyy"), vbCrLf), .Debtor = SubscriptionMemberBillingPeriod.Debtor, .FinishDate = FinishDate, .InvoiceId = SubscriptionMemberBillingPeriod.InvoiceTransID, .PayerName = SubscriptionMemberBillingPeriod.PayerName, .BillingPeriod = SubscriptionMemberBillingPeriod.BillingPeriod, .BillingPeriodFromDate = FromDate, .BillingPeriodToDate = ToDate, .BillingType = tblSubscriptionMember.tblSubscription.BillingType, .SourceId = tblSubscriptionMember.SubscriptionMemberId, .SourceType = 2, .Value = SubscriptionMemberBillingPeriod.GoodsValue + SubscriptionMemberBillingPeriod.VATValue})

                    End If
                ElseIf FinishDate < ToDate Then
                    If SubscriptionMemberBillingPeriod.Status = "I" Then
                        tmpCredit.Add(New DLCredit.TempCredit() With {.CreditText = String.Format("Member: {0} has been invoiced for {1}-{2}, but finishes before the end of this period.{3}{3} Do you wish to raise a credit?", tblSubscriptionMember.PupilName, Format(FromDate, "dd-MMM-yyyy"), Format(ToDate, "dd-MMM-yyyy"), vbCrLf), .Debtor = SubscriptionMemberBillingPeriod.Debtor, .FinishDate = FinishDate, .InvoiceId = SubscriptionMemberBillingPeriod.InvoiceTransID, .PayerName = SubscriptionMemberBillingPeriod.PayerName, .BillingPeriod = SubscriptionMemberBillingPeriod.BillingPeriod, .BillingPeriodFromDate = FromDate, .BillingPeriodToDate = ToDate, .BillingType = tblSubscriptionMember.tblSubscription.BillingType, .SourceId = tblSubscriptionMember.SubscriptionMemberId, .SourceType = 2, .Value = SubscriptionMemberBillingPeriod.GoodsValue + SubscriptionMemberBillingPeriod.VATValue})

                    End If
                End If

            Next


        End Using

    End Sub
    ''' <summary>
    ''' Builds and saves a debtor invoice for one subscription application and returns its TransNo.
    ''' Any exception returns 0, so callers must treat 0 as failure. The application's transaction
    ''' id and Status are changed only in memory; persisting them is left to a call such as
    ''' UpdateSubscriptionApplication.
    ''' </summary>
    Public Function ProcessSubscriptionInvoice(tblParameterFinance As tblParameterFinance, tblSubscriptionApplication As tblSubscriptionApplication, UpdateContext As UpdateContext) As Integer
        Try
            Dim ProcessedType As Byte = 10
            Dim ProcessedId As System.Guid = tblSubscriptionApplication.SubscriptionMemberID
            Dim IncludeInvParent As Boolean = tblParameterFinance.IncRemissionLinesOnParentInvoice
            Dim Heading As String = ""
            Dim InvoiceLineNo As Integer = 0
            Dim tblDLInvoice As New tblDLInvoice
            Dim tblDLInvoiceLine As New tblDLInvoiceLine
            Dim tblContact As New tblContact
            Dim tblVATCode As tblVATCode
            With tblDLInvoice
                .Debtor = tblSubscriptionApplication.DebtorID
                .FootNotes = ""
                .TransDate = Now.Date
                .BillingPeriod = tblSubscriptionApplication.BillingPeriodID
                ' The header total is always GoodsValue plus VATValue, whichever line layout is
                ' used below; payment is due 30 days after today.
                .TransValue = tblSubscriptionApplication.GoodsValue + tblSubscriptionApplication.VATValue
                .DueDate = DateAdd(DateInterval.Day, 30, Now.Date)
                .PrintRequired = True
                .RequiresFinanceSync = True
                .InvoiceSetId = tblSubscriptionApplication.InvoiceSetID
                .Status = "N"

                Using tmpDLInvoice As New DLInvoice(ConnectionKey)
                    ' The invoice number is taken before the invoice is saved, so a failed save
                    ' still consumes a number.
                    .TransNo = tmpDLInvoice.GetDLGetNextInvoiceNo(1)

                End Using
                tblContact = New tblContact
                Using tmp As New Contact(Me.ConnectionKey)
                    tblContact = tmp.GetContact(tblSubscriptionApplication.PupilID)
                End Using
                ' The heading uses the first and last name of the contact looked up by the
                ' application's PupilID.
                .InvoiceHeading = "Application for Subscription re: " & tblContact.FirstName & " " & tblContact.LastName

            End With
            ' The new invoice's TransID goes to InvoiceTransID when there is no sponsor, and to
            ' SponsorInvoiceTransID when there is one.
            If tblSubscriptionApplication.Sponsor Is Nothing Then
                tblSubscriptionApplication.InvoiceTransID = tblDLInvoice.TransID
            Else

                tblSubscriptionApplication.SponsorInvoiceTransID = tblDLInvoice.TransID

            End If
            InvoiceLineNo += 1
            tblVATCode = New tblVATCode
            Using tmpVATCode As New VATCode(ConnectionKey)
                tblVATCode = tmpVATCode.GetVATCode(tblSubscriptionApplication.VATCode)
            End Using
            With tblDLInvoiceLine
                ' The charge line carries the full Charge when
                ' IncRemissionLinesOnParentInvoice is set, otherwise the net GoodsValue. The
                ' same flag governs every discount, remission and fee line below.
                If IncludeInvParent Then
                    .GoodsValue = tblSubscriptionApplication.Charge
                Else
                    .GoodsValue = tblSubscriptionApplication.GoodsValue
                End If
                .VATValue = tblSubscriptionApplication.VATValue
                .Narrative = ""
                .TransLineNo = InvoiceLineNo
                .SourceID = ProcessedId
                .SourceType = ProcessedType
                .VATCode = tblVATCode.VATCode
                .VATRate = tblVATCode.VATRate
                .Funding = tblSubscriptionApplication.FundingID
                ' The charge line takes its ledger code and department from the subscription,
                ' while every added line takes them from the application. A failed load shows
                ' GetSubscription's message box, and the rethrow then makes this method return 0.
                Dim tblSubscription As New tblSubscription
                Using tmp As New Subscription(Me.ConnectionKey)
                    tblSubscription = tmp.GetSubscription(tblSubscriptionApplication.SubscriptionID)
                End Using
                .LedgerCodeID = tblSubscription.LedgerCodeID
                .Department = tblSubscription.Department

            End With
            tblDLInvoice.tblDLInvoiceLines.Add(tblDLInvoiceLine)

            ' Example with the flag set: Charge 100, MultiMemberDiscount 5 and RemissionAmt 15
            ' produce lines of 100, -5 and -15. Each reduction line has zero VAT but carries the
            ' charge's VAT code and rate.
            If tblSubscriptionApplication.MultiMemberDiscount <> 0 Then
                If IncludeInvParent Then
                    Dim tblDLInvoiceLine1 = New tblDLInvoiceLine
                    InvoiceLineNo += 1
                    With tblDLInvoiceLine1
                        .GoodsValue = 0 - tblSubscriptionApplication.MultiMemberDiscount
                        .Narrative = "  Less Multiple Subscription Discount"
                        .VATValue = 0
                        .VATCode = tblVATCode.VATCode
                        .VATRate = tblVATCode.VATRate
                        .LedgerCodeID = tblSubscriptionApplication.LedgerCodeID
                        .TransLineNo = InvoiceLineNo
                        .SourceID = ProcessedId
                        .SourceType = ProcessedType
                        .Funding = tblSubscriptionApplication.FundingID
                        .Department = tblSubscriptionApplication.Department
                    End With
                    tblDLInvoice.tblDLInvoiceLines.Add(tblDLInvoiceLine1)

                End If

            End If
            ' The sibling discount is negated the same way, so a SiblingDiscountAmt of 10 becomes
            ' a -10 line.
            If tblSubscriptionApplication.SiblingDiscountAmt <> 0 Then
                If IncludeInvParent Then
                    Dim tblDLInvoiceLine1 = New tblDLInvoiceLine
                    InvoiceLineNo += 1
                    With tblDLInvoiceLine1
                        .GoodsValue = tblSubscriptionApplication.SiblingDiscountAmt * -1
                        .Narrative = "  Less Sibling Discount"
                        .SourceID = ProcessedId
                        .SourceType = ProcessedType
                        .Funding = tblSubscriptionApplication.FundingID
                        .Department = tblSubscriptionApplication.Department
                        .VATValue = 0
                        .VATCode = tblVATCode.VATCode
                        .VATRate = tblVATCode.VATRate
                        .LedgerCodeID = tblSubscriptionApplication.LedgerCodeID
                        .TransLineNo = InvoiceLineNo

                    End With
                    tblDLInvoice.tblDLInvoiceLines.Add(tblDLInvoiceLine1)

                End If


            End If
            ' Both remission lines look up their remission record only to build the "Less ..."
            ' narrative from its description.
            If tblSubscriptionApplication.PayerRemissionAmt <> 0 Then
                If IncludeInvParent Then
                    Dim tblRemission As New tblRemission
                    Using tmpRemission As New Remission(Me.ConnectionKey)
                        tblRemission = tmpRemission.GetRemission(tblSubscriptionApplication.PayerRemissionID)
                    End Using
                    Dim tblDLInvoiceLine1 = New tblDLInvoiceLine
                    InvoiceLineNo += 1
                    With tblDLInvoiceLine1
                        .GoodsValue = tblSubscriptionApplication.PayerRemissionAmt * -1
                        .Narrative = "  Less " & tblRemission.RemissionDsc
                        .SourceID = ProcessedId
                        .SourceType = ProcessedType
                        .Funding = tblSubscriptionApplication.FundingID
                        .Department = tblSubscriptionApplication.Department
                        .VATValue = 0
                        .VATCode = tblVATCode.VATCode
                        .VATRate = tblVATCode.VATRate
                        .LedgerCodeID = tblSubscriptionApplication.LedgerCodeID
                        .TransLineNo = InvoiceLineNo
                    End With
                    tblDLInvoice.tblDLInvoiceLines.Add(tblDLInvoiceLine1)

                End If

            End If
            If tblSubscriptionApplication.RemissionAmt <> 0 Then
                If IncludeInvParent Then
                    Dim tblRemission As New tblRemission
                    Using tmpRemission As New Remission(Me.ConnectionKey)
                        tblRemission = tmpRemission.GetRemission(tblSubscriptionApplication.RemissionID)
                    End Using
                    Dim tblDLInvoiceLine1 = New tblDLInvoiceLine
                    InvoiceLineNo += 1
                    With tblDLInvoiceLine1
                        .GoodsValue = tblSubscriptionApplication.RemissionAmt * -1
                        .Narrative = "  Less " & tblRemission.RemissionDsc
                        .SourceID = ProcessedId
                        .SourceType = ProcessedType
                        .Funding = tblSubscriptionApplication.FundingID
                        .Department = tblSubscriptionApplication.Department
                        .VATValue = 0
                        .VATCode = tblVATCode.VATCode
                        .VATRate = tblVATCode.VATRate
                        .LedgerCodeID = tblSubscriptionApplication.LedgerCodeID
                        .TransLineNo = InvoiceLineNo
                    End With
                    tblDLInvoice.tblDLInvoiceLines.Add(tblDLInvoiceLine1)

                End If

            End If

            ' The enrolment fee is added as a positive line. Its narrative is two spaces followed
            ' by Heading, which this method never reassigns.
            If tblSubscriptionApplication.EnrolmentFee <> 0 Then
                If IncludeInvParent Then
                    Dim tblDLInvoiceLine1 = New tblDLInvoiceLine
                    InvoiceLineNo += 1
                    With tblDLInvoiceLine1
                        .GoodsValue = tblSubscriptionApplication.EnrolmentFee
                        .Narrative = "  " & Heading
                        .TransLineNo = InvoiceLineNo
                        .SourceID = ProcessedId
                        .SourceType = ProcessedType
                        .Funding = tblSubscriptionApplication.FundingID
                        .Department = tblSubscriptionApplication.Department
                        .VATValue = 0
                        .VATCode = tblVATCode.VATCode
                        .VATRate = tblVATCode.VATRate
                        .LedgerCodeID = tblSubscriptionApplication.LedgerCodeID
                    End With
                    tblDLInvoice.tblDLInvoiceLines.Add(tblDLInvoiceLine1)

                End If

            End If

            ' Status becomes "I" only after the save returns. If the save throws, the Catch
            ' returns 0 and Status keeps its previous value.
            Using tmpDLInvoice As New DLInvoice(Me.ConnectionKey)
                tmpDLInvoice.UpdateDLInvoice(UpdateContext, tblDLInvoice)

            End Using
            tblSubscriptionApplication.Status = "I"
            Return tblDLInvoice.TransNo
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Records a receipt as a payslip whose header value is TotalCost. With no InvoiceID, one
    ''' unallocated line carries the application's paid amount. With an InvoiceID, one line is
    ''' written per invoice line. Returns True after a successful save and False on any exception.
    ''' </summary>
    Public Function ProcessSubscriptionReceipt(FunctionLog As Integer, InvoiceNo As Integer, FirstName As String, LastName As String, CustomerNo As Integer, TotalCost As Double, PaymentType As Byte, PaidWithApplication As Decimal, ChequeNo As String, PaymentNotes As String, InvoiceID As Guid?, tblSubscriptionApplication As tblSubscriptionApplication, UpdateContext As UpdateContext) As Boolean
        Try


            Dim tblPayslip As New tblPayslip
            With tblPayslip
                .TransDate = Now.Date
                .Ref = "Subscription receipt from " & FirstName & " " & LastName
                .TransValue = TotalCost
            End With
            Dim InvoiceLineNo As Integer = 0

            If Not InvoiceID.HasValue Then
                Dim tblPayslipLine As New tblPayslipLine

                InvoiceLineNo += 1
                With tblPayslipLine
                    .AccountNo = tblSubscriptionApplication.DebtorID
                    .AccountType = catAccountType.SundryDebtor
                    .TransValue = tblSubscriptionApplication.PaidWithApplication
                    .ReceiptType = tblSubscriptionApplication.PaymentType
                    .Narrative = tblSubscriptionApplication.PaymentNotes
                    .ChequeNo = tblSubscriptionApplication.ChequeNo
                    .PaidValue = 0
                    .InvoiceID = Nothing
                    .InvoiceSetID = tblSubscriptionApplication.InvoiceSetID
                    .PaySlipDate = Now.Date
                    .TransLineNo = InvoiceLineNo
                    Using tmpBillingType As New BillingType(Me.ConnectionKey)

                        ' The billing type is found by locating the application's billing period
                        ' in the full lookup list. Single throws when the id is absent or appears
                        ' twice, and the method then returns False.
                        .BillingType = tmpBillingType.BillingPeriodLookup(Nothing, 0).Single(Function(o) o.ID = tblSubscriptionApplication.BillingPeriodID).BillingType
                    End Using

                End With
                tblPayslip.tblPayslipLines.Add(tblPayslipLine)
            Else
                Dim tblDLInvoice As New tblDLInvoice
                Using tmpDLInvoice As New DLInvoice(Me.ConnectionKey)
                    tblDLInvoice = tmpDLInvoice.GetDLInvoice(InvoiceID)
                End Using
                For Each tblDLInvoiceLine In tblDLInvoice.tblDLInvoiceLines
                    With tblDLInvoiceLine
                        Dim tblPayslipLine As New tblPayslipLine

                        InvoiceLineNo += 1
                        With tblPayslipLine
                            .AccountNo = tblSubscriptionApplication.DebtorID
                            .AccountType = catAccountType.SundryDebtor
                            ' Each receipt line mirrors one invoice line. Goods of 40 and VAT of 8
                            ' give a TransValue of 48 and a PaidValue of -48.
                            .TransValue = tblDLInvoiceLine.GoodsValue + tblDLInvoiceLine.VATValue
                            .ReceiptType = tblSubscriptionApplication.PaymentType
                            .Narrative = tblSubscriptionApplication.PaymentNotes
                            .ChequeNo = tblSubscriptionApplication.ChequeNo
                            .PaidValue = (tblDLInvoiceLine.GoodsValue + tblDLInvoiceLine.VATValue) * -1
                            .InvoiceID = InvoiceID
                            .InvoiceSetID = tblSubscriptionApplication.InvoiceSetID
                            .PaySlipDate = Now.Date
                            .TransLineNo = InvoiceLineNo
                            Using tmpBillingType As New BillingType(Me.ConnectionKey)

                                .BillingType = tmpBillingType.BillingPeriodLookup(Nothing, 0).Single(Function(o) o.ID = tblSubscriptionApplication.BillingPeriodID).BillingType
                            End Using

                        End With
                        tblPayslip.tblPayslipLines.Add(tblPayslipLine)
                        Dim tblLedgerAllocation As New tblLedgerAllocation
                        With tblLedgerAllocation
                            .DebitTransType = catFinanceTransType.DLInvoice
                            .DebitTransID = InvoiceID
                            .DebitTransLineID = tblDLInvoiceLine.TransLineID
                            .CreditTransType = catFinanceTransType.Payslip
                            .CreditTransID = tblPayslip.TransID
                            .CreditTransLineID = tblPayslipLine.TransLineId
                        End With
                    End With



                Next


            End If

            ' The payslip and its lines are saved in one call; an exception here also makes the
            ' method return False.
            Using tmpPayslip As New Payslip(Me.ConnectionKey)
                tmpPayslip.UpdatePayslip(UpdateContext, tblPayslip)

            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns subscription lookup rows. When the connector's live flag is off, a local cache keyed
    ''' "Subscription" is tried first; on a miss the list is fetched from the service and written
    ''' back to that cache. When the flag is on, every call goes to the service.
    ''' </summary>
    Public Function SubscriptionLookup(IncludeArchive As Boolean) As List(Of dtoSubscriptionLookup)


        Dim DataObjectLookup As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoSubscriptionLookup) = Nothing
        Dim dbi As New Tortenix.CoreV4.LookupBase(Of dtoSubscriptionLookup)(Me.ConnectionKey)

        If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
            DataObjectLookup = dbi.GetLookupCache("Subscription")
        End If


        If DataObjectLookup Is Nothing Then
            DataObjectLookup = Me.client.SubscriptionLK(Me.ConnectionKey)
            If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
                dbi.SaveLookupCache(DataObjectLookup)
            End If

        End If
        ' Unless archived rows are requested, a filter keeps only rows whose Archive column equals
        ' False before the filtered list is returned.
        If Not IncludeArchive Then
            DataObjectLookup.AddFilter("Archive", Tortenix.Manager.DataObject.DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If


        Return DataObjectLookup.GetFilteredLookupList

    End Function
    

#End Region

#Region "Batched Invoices"


#End Region

End Class
