' Activity plans are loaded into this collection through ActivityPlanProxy, either as a list or as
' a single item. Each returned model is wrapped in an LKActivityPlanViewModel and then an
' ActivityPlanViewModel, with this collection passed in, and initialised before use.
' InitialiseDataloadAsync sets the plan view options from the current user, loads the lookups in a
' fixed order and finally loads the plan data. DiaryPreLoadAsync builds a one-resource schedule
' for the diary calendar, and DefineScheduleEmail fills an email from the plans currently
' filtered.
Imports System.Collections.ObjectModel
Imports System.Runtime.InteropServices.ComTypes
Imports HtmlAgilityPack
Imports Microsoft.SqlServer.Management.SqlParser.SqlCodeDom
Imports Microsoft.VisualBasic.Logging
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.IModelBase
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ModelConstants.LookupNames
Imports Tortenix.Xperios.Models.ModelConstants.ModuleNames
Imports Tortenix.Xperios.ViewModels.ViewModelConstants.MessageActions
Imports Tortenix.Xperios.ViewModels.ViewModelConstants.WorkflowActionKeys
Imports VelneNor.SDKCore.Messaging

Partial Public Class ActivityPlanViewModelCollection
  Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
  Implements IHelpPopup
  Implements IActivityClientViewModel
  Implements IExcelViewModel

#Region "Properties"


#End Region

#Region "Collection Lookup Methods"


  ''' <summary>
  ''' When the proxy fails, the reply carries its error and the current item is left alone. When it
  ''' succeeds, the new view model is both the reply object and the current list item.
  ''' </summary>
  Public Overloads Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ActivityPlanViewModel))
    Dim loReply = New ServerObjectReplyContext(Of ActivityPlanViewModel)
    Using loData = New ActivityPlanProxy(UseMaster)

      Dim loResult = Await loData.ActivityPlanLookupItemAsync(ID)


      If loResult.Success = False Then
        loReply.SetError(loResult.ErrorContext)
        Return loReply
      End If

      Dim lkActivityPlan = New LKActivityPlanViewModel With {
          .LKActivityPlanModel = loResult.Model
          }

      Dim loActivityPlanVM = New ActivityPlanViewModel(Me, True, Nothing, lkActivityPlan)
      ' The view model is initialised before it is made current, so the current item is already
      ' loaded when it is selected.
      Await loActivityPlanVM.InitialiseDataloadAsync()

      loReply.ReplyObject = loActivityPlanVM
      Await SetCurrentListItemAsync(loActivityPlanVM)

    End Using
    Return loReply
  End Function

  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    ' With ClearList False, the existing view models stay and the newly loaded ones are added to
    ' them.
    If ClearList = True Then
      VmList.Clear()
    End If

    Using loData = New ActivityPlanProxy(UseMaster)

      Dim loResult = Await loData.ActivityPlanLookupAsync(Predicate)

      ' This early return skips the refresh, and a list cleared above stays empty.
      If loResult.Success = False Then

        Return loResult.ToServerReplyContext

      End If

      Dim lkList = loResult.ModelList

      For Each lkPlanModel In lkList

        Dim lkActivityPlan As New LKActivityPlanViewModel
        lkActivityPlan.LKActivityPlanModel = lkPlanModel
        Dim liPlanVm As New ActivityPlanViewModel(Me, True, Nothing, lkActivityPlan)
        Await liPlanVm.InitialiseDataloadAsync
      Next
    End Using

    ' The list is refreshed once, after every plan has been initialised, and the current record is
    ' kept.
    RefreshCollectionList(SetCurrentRecordEnum.Current)

    Return New ServerReplyContext
  End Function

  Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

    'PlanView Options
    If CurrentUserModel.TimeslotInterval = 0 Then CurrentUserModel.TimeslotInterval = 15
    ' The user's interval is a number of minutes, so 15 becomes a span of 00:15:00. A stored 0 is
    ' first replaced by 15 and written back to the user model.
    TimeslotInterval = New TimeSpan(0, CurrentUserModel.TimeslotInterval, 0)
    ScheduleViewOption = CurrentUserModel.ScheduleViewMode
    ' The options have just been taken from the user, so they start out unmodified. The record of
    ' loaded plan ids also starts out empty.
    OptionsModified = False
    ActivityPlansLoaded = New List(Of Guid)

    Await LoadLookupsAsync()

    'Teacher List
    Await LoadListLookupsAsync(VMActivityPlanListLookupEnum.Teacher)
    Await LoadListLookupsAsync(VMActivityPlanListLookupEnum.TeacherContract)

    Await LoadListLookupsAsync(VMActivityPlanListLookupEnum.TaskResult)


    Await LoadListLookupsAsync(VMActivityPlanListLookupEnum.RegisterKey)
    Await LoadListLookupsAsync(VMActivityPlanListLookupEnum.AcademicYearTerm)

    ' The lookup loads are awaited but their results are not examined here. The method's reply is
    ' that of the plan data load.
    Return Await LoadActivityPlanDataAsync()


  End Function

#End Region

#Region "Collection Methods"


#End Region

#Region "Public Diary Methods"

  Public Async Function DiaryPreLoadAsync() As Task(Of ServerReplyContext)


    Await LoadListLookupsAsync(VMActivityPlanListLookupEnum.TaskResult)
    ' The lookups of the diary's rows (their academic year ...), which the calendar's chosen entry reads.
    Await DiaryViewModelCollection.LoadLookupsAsync()

    SetCurrentAcademicYearNo()

    ScheduleResources = New ObservableCollection(Of ScheduleResource)
    ScheduleCalendars = New ObservableCollection(Of ScheduleResourceCalendar)

    ' The resource's Calendar and the calendar's Id are both "cal1", and OwningResourceId points
    ' back to CalendarOwner. These must stay matched for the two to be linked.
    ScheduleResources.Add(New ScheduleResource With {.Id = CalendarOwner, .Name = ScheduleOwnerName, .Calendar = "cal1"})
    ScheduleCalendars.Add(New ScheduleResourceCalendar With {.Id = "cal1", .OwningResourceId = CalendarOwner})
    Await SetCurrentListItemAsync(SetCurrentRecordEnum.First, True)


    Return New ServerReplyContext
  End Function

#End Region

    ''' <summary>
    ''' An email written from a card that shows its schedule is about that schedule: unless the
    ''' user has already written one, it takes a subject and a body listing the activities shown,
    ''' each with its dates.
    ''' </summary>
    Public Sub DefineScheduleEmail(CommunicationsViewModel As CommunicationsViewModel)
        If CommunicationsViewModel Is Nothing Then Return
        If String.IsNullOrEmpty(CommunicationsViewModel.Subject) Then
            CommunicationsViewModel.Subject = XperiosLanguage.GetLanguageString("ScheduleEmailSubject", "Schedule")
        End If
        If String.IsNullOrEmpty(CommunicationsViewModel.HTMLBody) Then
            Dim Body As New System.Text.StringBuilder
            ' Only plans in the filtered list appear in the email.
            For Each Plan As ActivityPlanViewModel In VmFilteredList
                ' Each paragraph holds the HTML-encoded description, then the start date in short
                ' date format, then " - " and the end date only when an end date is set.
                Body.AppendFormat("<p>{0}: {1:d}{2}</p>", System.Net.WebUtility.HtmlEncode(Plan.ActivityPlanDsc), Plan.StartDate, If(Plan.EndDate.HasValue, String.Format(" - {0:d}", Plan.EndDate.Value), ""))
            Next
            CommunicationsViewModel.HTMLBody = Body.ToString
        End If
    End Sub

End Class
