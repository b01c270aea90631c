' Builds a pending one-to-one activity plan from a tuition applicant, saves it, and then creates
' its diary sessions. CreatePending1to1ActivityPlan first builds an ActivityPlanModel with one
' year model, whose term session counts come from the schedule term list. It saves that plan
' through ActivityPlanProxy, then passes the plan, the year and the caller's timing, venue,
' teacher, pupil and non-working-time data to DiaryManager.Diarise. Both steps report failure
' through the same reply, and the method returns early at the first failure. GetNonWorkingTime is
' a private helper that fetches non-working time by contact or by service type and filters it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class Schedule
    Implements IDisposable

    ''' <summary>
    ''' Key passed to every data proxy created in this class; the parameterless constructor leaves
    ''' it as Nothing.
    ''' </summary>
    Private ReadOnly APIKey As String
    Private ReadOnly UseUnauthorisedAPIService As Boolean

    Sub New()

    End Sub
    Sub New(APIKey As String)
        Me.APIKey = APIKey

    End Sub

#Region " IDisposable Support "
    ''' <summary>
    ''' Set by the first Dispose call so that later calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' No resources are held, so disposing only marks the object as disposed.
        If Not Me.disposedValue Then
            Me.disposedValue = True
        End If
    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#Region " Operations "

    ''' <summary>
    ''' Creates and saves the plan and then diarises it, returning the plan in Reply.Model.
    ''' TuitionApplicantModel must have values in ServiceType, StartDate, AcademicYear and
    ''' TeacherID, or the Nullable .Value reads below throw InvalidOperationException.
    ''' </summary>
    Public Async Function CreatePending1to1ActivityPlan(TuitionApplicantModel As Models.TuitionApplicantModel, DayNo As Integer, ScheduledLocalTime As Date, Duration As Integer, DefaultFirstSession As Date, AcademicYearNo As Integer, StartAcademicYearMonth As Integer, PupilName As String, VenueName As String, VenueRoom As Guid?, TeacherInfo As TeacherInfo, ActivityDsc As String, OrganisationNonWorkingTimeModelList As List(Of NonWorkingTimeModel), ServiceTypeNonWorkingTimeModelList As List(Of NonWorkingTimeModel), VenueNonWorkingTimeModelList As List(Of NonWorkingTimeModel), BankHolidayModelList As List(Of BankHolidayModel), ScheduleTermInfoList As List(Of ScheduleTermInfo)) As Task(Of ServerModelReplyContext(Of ActivityPlanModel))

        Dim Reply As New ServerModelReplyContext(Of ActivityPlanModel)

        Dim ContactCategory As Integer

        ' Maps the service category to the contact role used on the plan and the diary: Escort
        ' gives Coordinator, PrivateTuition gives Instructor, and any other category gives None.
        If TuitionApplicantModel.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Escort Then
            ContactCategory = ContactAssignmentModel.ContactAssignmentCategoryEnum.Coordinator
        ElseIf TuitionApplicantModel.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.PrivateTuition Then
            ContactCategory = ContactAssignmentModel.ContactAssignmentCategoryEnum.Instructor
        Else
            ContactCategory = ContactAssignmentModel.ContactAssignmentCategoryEnum.None
        End If

        'Create the Model

        '  Activity Plan Model
        Dim ActivityPlanModel As New Models.ActivityPlanModel With {
            .Activity = TuitionApplicantModel.Activity,
            .ActivityPlanDsc = String.Concat(PupilName, " - ", ActivityDsc),
            .ContactCategory = ContactCategory,
            .ActivityPlan = Guid.NewGuid(),
            .IgnoreBankHolidays = False,
            .LinkedToTerms = True,
            .ServiceType = TuitionApplicantModel.ServiceType.Value,
            .StartDate = TuitionApplicantModel.StartDate.Value,
            .VenueID = TuitionApplicantModel.VenueContactID,
            .ActivityPlanYearModels = New List(Of Models.ActivityPlanYearModel)
        }

        ' The reply holds a reference to the same model, so the year model added below also
        ' appears in the reply.
        Reply.Model = ActivityPlanModel

        ' Activity Plan Year Model
        Dim ActivityPlanYearModel As New Models.ActivityPlanYearModel With {
            .AcademicYear = TuitionApplicantModel.AcademicYear.Value,
            .ActivityPlan = ActivityPlanModel.ActivityPlan,
            .ActivityPlanYear = Guid.NewGuid(),
            .ActivityRate = TuitionApplicantModel.ActivityRate,
            .Frequency = "W",
            .Status = "P"
        }
        ' Copies each term's default session count into its slot. Term numbers outside 1 to 6 are
        ' ignored, terms missing from the list keep their default, and if a term number appears
        ' twice the later entry wins.
        For Each ScheduleTermInfo In ScheduleTermInfoList
            Select Case ScheduleTermInfo.TermNo
                Case 1
                    ActivityPlanYearModel.Term1Sessions = ScheduleTermInfo.DefaultSessions
                Case 2
                    ActivityPlanYearModel.Term2Sessions = ScheduleTermInfo.DefaultSessions
                Case 3
                    ActivityPlanYearModel.Term3Sessions = ScheduleTermInfo.DefaultSessions
                Case 4
                    ActivityPlanYearModel.Term4Sessions = ScheduleTermInfo.DefaultSessions
                Case 5
                    ActivityPlanYearModel.Term5Sessions = ScheduleTermInfo.DefaultSessions
                Case 6
                    ActivityPlanYearModel.Term6Sessions = ScheduleTermInfo.DefaultSessions
            End Select
        Next

        ' The year model must be attached before the save so that it is stored together with the
        ' plan.
        ActivityPlanModel.ActivityPlanYearModels.Add(ActivityPlanYearModel)


        'Update data-base
        Using ActivityPlanProxy As New DataProxy.ActivityPlanProxy(APIKey, False, True)

            ' The plan is saved before diarising, so a failed save returns at once and no diary
            ' entries are made.
            Dim ServerReplyContext = Await ActivityPlanProxy.UpdateActivityPlanModelAsync(ActivityPlanModel)

            If ServerReplyContext.Success = False Then
                Reply.SetError(ServerReplyContext.ErrorContext, "")
                Return Reply
            End If

        End Using


        'Create DiariseInfo

        Dim DiariseInfo As New DiariseInfo With {
            .DiaryModels = New List(Of DiaryModel),
            .DayNo = DayNo,
            .ScheduledLocalTime = ScheduledLocalTime,
            .Duration = Duration,
            .VenueName = VenueName,
            .VenueRoom = VenueRoom,
            .VenueID = ActivityPlanModel.VenueID,
            .ActivityPlanDsc = ActivityPlanModel.ActivityPlanDsc,
            .ServiceTypeCategory = TuitionApplicantModel.ServiceTypeCategory,
            .LinkedToTerms = ActivityPlanModel.LinkedToTerms,
            .IgnoreBankHolidays = ActivityPlanModel.IgnoreBankHolidays,
            .StartDate = ActivityPlanModel.StartDate,
            .EndDate = ActivityPlanModel.EndDate,
            .AcademicYear = ActivityPlanYearModel.AcademicYear,
            .ActivityPlanYear = ActivityPlanYearModel.ActivityPlanYear,
            .Frequency = ActivityPlanYearModel.Frequency,
            .Term1Sessions = ActivityPlanYearModel.Term1Sessions,
            .Term2Sessions = ActivityPlanYearModel.Term2Sessions,
            .Term3Sessions = ActivityPlanYearModel.Term3Sessions,
            .Term4Sessions = ActivityPlanYearModel.Term4Sessions,
            .Term5Sessions = ActivityPlanYearModel.Term5Sessions,
            .Term6Sessions = ActivityPlanYearModel.Term6Sessions,
            .AcademicYearDefaultFirstSession = DefaultFirstSession.Date,
            .AcademicYearNo = AcademicYearNo,
            .StartAcademicYearMonth = StartAcademicYearMonth,
            .ScheduleTermInfoList = ScheduleTermInfoList,
            .OrganisationNonWorkingTimeModelList = OrganisationNonWorkingTimeModelList,
            .ServiceTypeNonWorkingTimeModelList = ServiceTypeNonWorkingTimeModelList,
            .VenueNonWorkingTimeModelList = VenueNonWorkingTimeModelList,
            .BankHolidayModelList = BankHolidayModelList,
            .TeacherList = New Dictionary(Of Guid, TeacherInfo) From {
                {TuitionApplicantModel.TeacherID.Value, TeacherInfo}
            },
            .PupilList = New List(Of PupilInfo) From {
                New PupilInfo() With {
                    .DisplayName = PupilName,
                    .PupilActivityID = TuitionApplicantModel.TuitionApplicant,
                    .StartDate = TuitionApplicantModel.StartDate.Value,
                    .Status = TuitionApplicantModel.Status
                }
            },
            .FromSessionNo = 1,
            .VenueContactCategory = ContactCategory
        }

        ' Create a new diarise object
        '   we will use to do the diarise function
        Using DiaryManager As New Models.DiaryManager()

            ' Diarise draws its settings from the plan and year just saved, the caller's schedule
            ' data and a single teacher and pupil. FromSessionNo 1 asks for sessions starting from
            ' the first one.
            Dim ServerReplyContextDiary = DiaryManager.Diarise(DiariseInfo, Nothing)

            If ServerReplyContextDiary.Success = False Then
                Reply.SetError(ServerReplyContextDiary.ErrorContext, "")
                Return Reply
            End If


            ' Returning inside the Using still disposes the DiaryManager before control leaves the
            ' method.
            Return Reply

        End Using

    End Function

    ''' <summary>Returns a list of Non working Time models to use</summary>
    ''' <param name="ContactID">IF specified, it will just return the NWT linked to the Contact ID, otherwise, it will return all the NWT available at the org</param>
    ''' <param name="ServiceType">If Specified, it will return the NWT linked to the specified service type</param>
    ''' <param name="OnlyApproved">If specified, it will return just the approved NWT</param>
    Private Async Function GetNonWorkingTime(ContactID As Guid?, ServiceType As Guid?, AcademicYearStart As Date, OnlyApproved As Boolean) As Task(Of ServerObjectListReplyContext(Of Models.NonWorkingTimeModel))

        ' Filtered results go into a separate object list rather than the proxy's model list.
        Dim Reply As New ServerObjectListReplyContext(Of Models.NonWorkingTimeModel)

        Using NonWorkingTimeProxy As New DataProxy.NonWorkingTimeProxy(APIKey, False, True)

            Dim NonWorkingTimeReply As ServerModelListReplyContext(Of Models.NonWorkingTimeModel)

            ' ContactID takes priority over ServiceType. When ContactID is empty, ServiceType must
            ' have a value, or .Value throws InvalidOperationException.
            If ContactID.HasValue Then
                NonWorkingTimeReply = Await NonWorkingTimeProxy.GetNonWorkingTimeModelListByContactIDAsync(ContactID.Value)
            Else
                NonWorkingTimeReply = Await NonWorkingTimeProxy.GetNonWorkingTimeModelListByServiceTypeAsync(ServiceType.Value)
            End If

            If NonWorkingTimeReply.Success = False Then
                ' Tags the error with a method path before copying it into this reply, so the
                ' caller can see where the failure came from.
                NonWorkingTimeReply.ErrorContext.MethodName = "ProcessAcademicYearDetailsChanged/GetNonWorkingTime"
                Reply.SetError(NonWorkingTimeReply.ErrorContext, "")
                Return Reply
            End If

            ' Keeps only organisation-level entries. When OnlyApproved is True, each entry must
            ' also be approved. Each entry must either have no end date or end strictly after the
            ' academic year start date.
            For Each XModel As Models.NonWorkingTimeModel In NonWorkingTimeReply.ModelList.Where(
                Function(NWT)
                    ' Compare returns 1 only when the end date is later. For example, an entry
                    ' ending on the same day as the year start gives 0 and is dropped, while one
                    ' ending the next day is kept.
                    Return (NWT.OrganisationLevel) AndAlso
                        ((OnlyApproved = False) OrElse (NWT.WorkingTimeApproved)) AndAlso
                        ((NWT.NonWorkingTimeEnd Is Nothing) OrElse (Date.Compare(NWT.NonWorkingTimeEnd.Value.Date, AcademicYearStart.Date) = 1))
                End Function)

                Reply.ObjectList.Add(XModel)

            Next

        End Using

        ' On success the list may be empty if no entry passed the filter.
        Return Reply

    End Function

#End Region

End Class
