' Loads activity plan lookups from the server through ActivityPlanProxy into this collection's
' view models, either one plan at a time or all plans for a venue. Each path first reuses a view
' model matched by Existing. Otherwise it wraps the returned lookup model in a new
' ActivityPlanViewModel whose parent is this collection, then loads more data onto it. The two
' venue methods share the ActivityPlansLoading flag and the ActivityPlansLoaded venue set, so a
' venue fetched by either one is skipped by both afterwards. Each failed server reply is returned
' to the caller at once.
Option Explicit On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.HelperFunctions
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModelCollection
  Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
  Implements IHelpPopup
  Implements IActivityClientViewModel
  Implements IExcelViewModel

#Region "Member Functions"
  ''' <summary>
  ''' Both list lookups are awaited before the plan is searched or fetched. A plan already held by
  ''' the collection skips the server call but still becomes the current list item.
  ''' </summary>
  Public Async Function GetActivityPlanLookupAsync(ActivityPlan As Guid) As Task(Of ServerReplyContext)
    Await LoadListLookupsAsync(VMActivityPlanListLookupEnum.RegisterKey)

    Await LoadListLookupsAsync(VMActivityPlanListLookupEnum.AcademicYearTerm)

    Dim vm As ActivityPlanViewModel = Me.VmList.Where(Function(x) x.Existing(ActivityPlan)).FirstOrDefault

    If vm Is Nothing Then
      Using proxy As New ActivityPlanProxy
        Dim svr As ServerLKModelReplyContext(Of LKActivityPlanModel) = Await proxy.ActivityPlanLookupItemAsync(ActivityPlan)
        ' Returning inside the Using block still disposes the proxy, and the current list item is
        ' left unchanged.
        If Not svr.Success Then Return svr.ToServerReplyContext

        Dim lk As New LKActivityPlanViewModel With {.LKActivityPlanModel = svr.Model}

        vm = New ActivityPlanViewModel(Me, True, Nothing, lk, False)

        ' The new plan's current-year data is loaded against this collection's academic year
        ' lookup. A failure here returns before SetCurrentListItemAsync, so the new view model is
        ' never made current.
        Dim s As Core.ServerReplyContext = Await vm.LoadCurrentYearActivityPlanYearLookupAsync(Me.LKAcademicYearViewModel)
        If Not s.Success Then Return s
      End Using

    End If

    Await SetCurrentListItemAsync(vm)

    Return New ServerReplyContext
  End Function
  Public Async Function GetActivityPlanTransferListAsync(VenueID As Guid, TransferAcademicYearNo As Integer) As Task(Of ServerReplyContext)
    ' AcademicYearNo is only changed when the venue is not yet in ActivityPlansLoaded. A venue
    ' already loaded by either venue method returns at once, with nothing fetched for
    ' TransferAcademicYearNo.
    If ActivityPlansLoaded.Contains(VenueID) Then Return New ServerReplyContext

    Me.ActivityPlansLoading = True

    Me.AcademicYearNo = TransferAcademicYearNo

    Dim svr As ServerLKModelListReplyContext(Of LKActivityPlanModel)

    Using proxy As New ActivityPlanProxy
      svr = Await proxy.ActivityPlanLookupByVenueIDAsync(VenueID)
    End Using
    ' On any failure the loading flag is cleared but the venue is not added to
    ' ActivityPlansLoaded, so a later call fetches it again.
    If Not svr.Success Then
      Me.ActivityPlansLoading = False
      Return svr.ToServerReplyContext
    End If

    For Each model As LKActivityPlanModel In svr.ModelList
      Dim vm As ActivityPlanViewModel = Me.VmList.Where(Function(x) x.Existing(model)).FirstOrDefault

      If vm Is Nothing Then
        Dim lk As New LKActivityPlanViewModel With {.LKActivityPlanModel = model}

        vm = New ActivityPlanViewModel(Me, True, Nothing, lk, False)
      End If

      ' Summaries load one plan at a time in list order. The first failure stops the loop, and
      ' plans loaded before it keep their summaries.
      Dim ctx As Core.ServerReplyContext = Await vm.LoadActivityPlanSummaryAsync
      If Not ctx.Success Then
        Me.ActivityPlansLoading = False
        Return ctx
      End If

    Next

    Me.RefreshCollectionList()

    Me.ActivityPlansLoading = False
    ' The venue is recorded only after every summary has succeeded and the list has been
    ' refreshed.
    Me.ActivityPlansLoaded.Add(VenueID)

    Return New ServerReplyContext
  End Function
  Public Async Function GetActivityPlanLookupsForVenueAsync(VenueID As Guid) As Task(Of ServerReplyContext)
    If ActivityPlansLoaded.Contains(VenueID) Then Return New ServerReplyContext

    Me.ActivityPlansLoading = True
    ' Unlike the transfer method, the year comes from SetCurrentAcademicYearNo rather than from a
    ' number the caller passes in. The rest of the flow matches it step for step.
    Me.SetCurrentAcademicYearNo()

    Dim svr As ServerLKModelListReplyContext(Of LKActivityPlanModel)

    Using proxy As New ActivityPlanProxy
      svr = Await proxy.ActivityPlanLookupByVenueIDAsync(VenueID)
    End Using
    If Not svr.Success Then
      Me.ActivityPlansLoading = False
      Return svr.ToServerReplyContext
    End If

    For Each model As LKActivityPlanModel In svr.ModelList
      Dim vm As ActivityPlanViewModel = Me.VmList.Where(Function(x) x.Existing(model)).FirstOrDefault

      If vm Is Nothing Then
        Dim lk As New LKActivityPlanViewModel With {.LKActivityPlanModel = model}

        vm = New ActivityPlanViewModel(Me, True, Nothing, lk, False)
      End If

      Dim ctx As Core.ServerReplyContext = Await vm.LoadActivityPlanSummaryAsync
      If Not ctx.Success Then
        Me.ActivityPlansLoading = False
        Return ctx
      End If

    Next

    Me.RefreshCollectionList()

    Me.ActivityPlansLoading = False
    Me.ActivityPlansLoaded.Add(VenueID)

    Return New ServerReplyContext
  End Function

#End Region

End Class
