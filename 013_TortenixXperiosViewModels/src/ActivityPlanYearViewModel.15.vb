' Loads a single activity-plan-year record through ActivityPlanYearProxy, saves edits back through
' the same kind of proxy, and then mirrors the saved state into sync records. GetItemAsync runs
' the update check, optional lookup loading, the BeforeGetItem hook, the fetch, linked-table
' loading and the after-load hook, in that order. SaveDataAsync chains the before-update hook, the
' proxy update and the after-update hook, with each step running only if the previous reply
' succeeded. ItemModel and the Modified flag are the state these methods share.
Imports System
Imports System.Linq
Imports Microsoft.VisualBasic
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class ActivityPlanYearViewModel

#Region "Basic CRUD Functions"
  Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Int32 = 0) As Task(Of ServerReplyContext)
    ' The mask is stored even when the load is skipped by the check below.
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When no update is required, a new default reply is returned and the current ItemModel is
    ' left untouched.
    If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
    ' Lookups are loaded only for a standalone view model; one that belongs to a parent collection
    ' skips this step.
    If ParentCollection Is Nothing Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If
    BeforeGetItem()
    Dim smrc = Await New ActivityPlanYearProxy(UseMaster, False).GetActivityPlanYearModelAsync(ID)
    If smrc.Success Then
      ' A successful call that finds no record is turned into a failure, so an unknown ID comes
      ' back as Success False with a "not found" error naming that ID.
      If smrc.Model Is Nothing Then
        smrc.ResultInformation = ""
        smrc.Success = False
        smrc.ErrorContext = New ErrorContext($"ActivityPlanYear with ID {ID} not found", "", "")
        Return smrc.ToServerReplyContext
      Else
        ItemModel = smrc.Model
      End If
      ' The caller always receives the fetch reply, so the replies from linked-table loading and
      ' the after-load hook do not change the returned outcome.
      Dim src = Await LoadLinkedTablesAsync()
      src = Await AfterGetItemAsync()
      ' The flag is cleared after the hooks run, so a freshly loaded item does not count as having
      ' unsaved changes.
      Modified = False
    End If
    Return smrc.ToServerReplyContext
  End Function

  ''' <summary>
  ''' This completes at once with a new empty reply and loads nothing.
  ''' </summary>
  Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' No linked tables are loaded for this type; an empty reply is returned straight away.
  ''' </summary>
  Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
    Dim am = Await BeforeUpdateUserCodeAsync()
    If am.Success Then
      Dim smap = New ActivityPlanYearProxy(UseMaster, False)
      am = Await smap.UpdateActivityPlanYearModelAsync(ItemModel)
      If am.Success Then
        am = Await AfterUpdateUserCodeAsync()
        If am.Success Then
          Modified = False
          ' Sync mirroring runs only after all three steps have succeeded and it reuses the proxy
          ' that did the update; its outcome does not change am.
          Await UpdateLKDataAsync(smap)
        End If
      End If
    End If
    Return am
  End Function
#End Region

#Region "Read Cloned Data from Sync records into Live View"
  ''' <summary>
  ''' ItemModel's flags select the action: an added or modified item is pushed as a model built from
  ''' this view model's current property values, and a deleted item is removed by its
  ''' ActivityPlanYear key. Any other state does nothing.
  ''' </summary>
  Public Async Function UpdateLKDataAsync(ActivityPlanYearProxy As ActivityPlanYearProxy) As Task
    If ItemModel.WasAddedOrModified Then
      Await ActivityPlanYearProxy.UpdateActivityPlanYearToSyncAsync(True, New ActivityPlanYearModel() With
                                                         {.ActivityPlanYear = ActivityPlanYear,
                                                          .ActivityPlan = ActivityPlan,
                                                          .AcademicYear = AcademicYear,
                                                          .ActivityRate = ActivityRate,
                                                          .Frequency = Frequency,
                                                          .Discount = Discount,
                                                          .DiscountType = DiscountType,
                                                          .Status = Status,
                                                          .ConfirmedDate = ConfirmedDate,
                                                          .Quantity = Quantity,
                                                          .Term1StartDate = Term1StartDate,
                                                          .Term2StartDate = Term2StartDate,
                                                          .Term3StartDate = Term3StartDate,
                                                          .Term4StartDate = Term4StartDate,
                                                          .Term5StartDate = Term5StartDate,
                                                          .Term6StartDate = Term6StartDate,
                                                          .Term1Sessions = Term1Sessions,
                                                          .Term2Sessions = Term2Sessions,
                                                          .Term3Sessions = Term3Sessions,
                                                          .Term4Sessions = Term4Sessions,
                                                          .Term5Sessions = Term5Sessions,
                                                          .Term6Sessions = Term6Sessions,
                                                          .Term1Cost = Term1Cost,
                                                          .Term2Cost = Term2Cost,
                                                          .Term3Cost = Term3Cost,
                                                          .Term4Cost = Term4Cost,
                                                          .Term5Cost = Term5Cost,
                                                          .Term6Cost = Term6Cost,
                                                          .Term1Invoiced = Term1Invoiced,
                                                          .Term2Invoiced = Term2Invoiced,
                                                          .Term3Invoiced = Term3Invoiced,
                                                          .Term4Invoiced = Term4Invoiced,
                                                          .Term5Invoiced = Term5Invoiced,
                                                          .Term6Invoiced = Term6Invoiced,
                                                          .Virtual = Virtual,
                                                          .SchoolYear = SchoolYear,
                                                          .NoOfPupils = NoOfPupils})
    ElseIf ItemModel.WasDeleted Then
      Await ActivityPlanYearProxy.DeleteActivityPlanYearToSyncAsync(True, ActivityPlanYear)
    End If
  End Function
#End Region

End Class
