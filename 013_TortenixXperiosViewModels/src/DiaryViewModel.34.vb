' Loads one diary record from the server into this view model and saves it back, reporting each
' outcome as a ServerReplyContext. GetItemAsync refreshes the access token, loads lookups only
' when there is no parent collection, fetches the model through DiaryProxy, then runs linked-table
' loading and the after-get hook before clearing Modified. SaveDataAsync runs the before-update
' hook, the proxy update and the after-update hook in turn, stopping at the first failed reply,
' and only then pushes the record to the sync store through UpdateLKDataAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DiaryViewModel

#Region "Functions"

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before the token check, so the mask is kept even if the load stops early.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' Refresh access token if necessary.
        If Not Await UpdateRequiredAsync() Then

            ' A failed token refresh returns a new default reply and skips the lookups, the hooks
            ' and the fetch.
            Return New ServerReplyContext()

        End If

        ' Do Before Get.
        If ParentCollection Is Nothing Then

            ' Lookups are loaded only for a standalone item; items held in a parent collection do
            ' not reload them here.
            LookupsLoaded = Await LoadLookupsAsync()

        End If

        BeforeGetItem()

        ' Get the strong typed rules model (the rules template).

        Dim oRM As ServerModelReplyContext(Of DiaryModel) = Await New DiaryProxy(UseMaster, False).GetDiaryModelAsync(ID)

        ' If the fetch fails, its reply is returned as is, leaving ItemModel and Modified
        ' untouched.
        If oRM.Success Then

            ' A successful call with no model means the ID matched nothing, so the reply is turned
            ' into a failure carrying a not-found error.
            If oRM.Model Is Nothing Then

                oRM.ResultInformation = ""

                oRM.Success = False

                oRM.ErrorContext = New ErrorContext($"Diary with ID {ID} not found", "", "")

                Return oRM.ToServerReplyContext

            End If

            ItemModel = oRM.Model

            ' Now load any FK linked tables.
            Await LoadLinkedTablesAsync()

            Await AfterGetItemAsync()

            ' Cleared last, so the freshly loaded item starts unmodified even if the linked-table
            ' load or the after-get hook set properties.
            Modified = False

        End If

        Return oRM.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' Returns a completed default reply without calling the server.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    ''' <summary>
    ''' Loads nothing here and returns a default reply, so GetItemAsync moves straight on to the
    ''' after-get hook.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext())

    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Simply call on the user update code. If it pukes, it pukes.
        Dim oSR As ServerReplyContext = Await BeforeUpdateUserCodeAsync()

        If Not oSR.Success Then
            Return oSR
        End If

        ' The same proxy is passed on to UpdateLKDataAsync, so the sync update uses the same
        ' UseMaster setting.
        Dim oDP As New DiaryProxy(UseMaster, False)

        oSR = Await oDP.UpdateDiaryModelAsync(ItemModel)

        If Not oSR.Success Then
            Return oSR
        End If

        ' Runs only after the server update succeeded; its reply becomes the method's result.
        oSR = Await AfterUpdateUserCodeAsync()

        If Not oSR.Success Then
            Return oSR
        End If

        ' Stop this model being saved again.
        Modified = False

        ' Now save any LK data including MVVM rows.
        Await UpdateLKDataAsync(oDP)

        ' The outcome of the sync update is not checked, so this is still the after-update hook's
        ' reply.
        Return oSR

    End Function

    ''' <summary>
    ''' The sync payload is a new DiaryModel built from this view model's own properties rather than
    ''' ItemModel itself; when neither flag is set nothing is sent.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(DiaryProxy As DiaryProxy) As Task

        If ItemModel.WasAddedOrModified Then
            Await DiaryProxy.UpdateDiaryToSyncAsync(True, New DiaryModel With {
                .DiaryID = DiaryID,
                .Owner = Owner,
                .Subject = Subject,
                .Location = Location,
                .SubLocation = SubLocation,
                .Description = Description,
                .ContactCategory = ContactCategory.Value,
                .ActivityPlanYear = ActivityPlanYear,
                .AcademicYearTerm = AcademicYearTerm,
                .AcademicYear = AcademicYear,
                .SessionNo = SessionNo,
                .MadeUp = MadeUp,
                .MakeUp = MakeUp,
                .Duration = Duration,
                .StartDateTime = StartDateTime,
                .VenueRoom = VenueRoom,
                .TaskResult = TaskResult,
                .DiaryEntryType = DiaryEntryType,
                .Virtual = Virtual,
                .AllDayEvent = AllDayEvent,
                .Reminder = Reminder,
                .ReminderMinutesBeforeStart = ReminderMinutesBeforeStart,
                .RegisterKey = RegisterKey,
                .Assessment = Assessment,
                .TeachingGroup = TeachingGroup,
                .Cost = Cost,
                .PaymentType = PaymentType,
                .TeacherContract = TeacherContract,
                .AdhocPayment = AdhocPayment,
                .TravelDistance = TravelDistance,
                .TravelAllowance = TravelAllowance,
                .BreakAllowance = BreakAllowance,
                .LastNotification = LastNotification,
                .TuitionApplicant = TuitionApplicant,
                .ConsultationEventSession = ConsultationEventSession,
                .ConsultationEventBooking = ConsultationEventBooking,
                .CustomerConfirmed = CustomerConfirmed,
                .CustomerDisputed = CustomerDisputed,
                .CustomerDisputedReason = CustomerDisputedReason,
                .PayClaimProcessed = PayClaimProcessed,
                .OriginalDiaryID = OriginalDiaryID,
                .CreditProcessed = CreditProcessed,
                .PupilOffset = PupilOffset,
                .SchoolID = SchoolID,
                .CentreID = CentreID,
                .TeacherID = TeacherID,
                .GroupMemberID = GroupMemberID,
                .EventDelegate = EventDelegate
            })
        ElseIf ItemModel.WasDeleted Then
            ' Only the ID is needed to delete. The added-or-modified check comes first, so a
            ' record carrying both flags is updated, not deleted.
            Await DiaryProxy.DeleteDiaryToSyncAsync(True, DiaryID)
        End If

    End Function

#End Region

End Class
