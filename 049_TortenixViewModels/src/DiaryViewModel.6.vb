' Loads the lookup lists the diary view model binds to, and fetches single lookup records for the
' owner contact and the activity plan year. LoadLookups runs three proxy lookups one after
' another. It wraps each returned model in its lookup view model, stores the list, and raises
' change notifications so bound displays refresh. Each Ensure function re-fetches only when the
' cached item is missing or its ID no longer matches the current key, then notifies and calls
' LookupPopulated.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models.ViewModels
Imports Zendevio.Core.Enums

#If XAMARIN = False Then
Imports System.Windows.Threading
#End If

Partial Public Class DiaryViewModel
  Inherits ListModifyItemBaseViewModel

#Region "LK Loaders"

#Region "Override Load Lookups"

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    ''Make sure we have not already attempted to load the lookups
    If Me.LookupsLoaded = True Then Return True
    'Remember to set this to true, in case of recursion
    Me.LookupsLoaded = True

    'Load VenueRoom lookup
    Dim VenueRoomLKProxy As New VenueRoomProxy
    ' ConfigureAwait(False) lets everything after this await resume without the captured context,
    ' so the later assignments and notifications can run on a thread-pool thread.
    Dim VenueRoomLKReply = Await VenueRoomLKProxy.VenueRoomLookupAsync("", False).ConfigureAwait(False)
    Dim VenueRoomLKlist As New List(Of LKVenueRoomViewModel)
    If VenueRoomLKReply.Success Then
      For Each lkItem In VenueRoomLKReply.ModelList
        Dim lkViewModel = New LKVenueRoomViewModel
        lkViewModel.LKVenueRoomModel = lkItem
        VenueRoomLKlist.Add(lkViewModel)
      Next
      Me.VenueRoomLK = VenueRoomLKlist
    Else
      ' A failed reply leaves an empty list rather than Nothing, so bound lists show zero items.
      Me.VenueRoomLK = New List(Of LKVenueRoomViewModel)
    End If
    ' The notifications name the derived Available and DisplayName properties, so views built from
    ' the lookup recompute.
    RaisePropertyChanged("AvailableVenueRoomLK")
    RaisePropertyChanged("VenueRoom_DisplayName")
    RaisePropertyChanged("VenueRoom_DisplayName")

    'Load TaskResult lookup
    Dim TaskResultLKProxy As New TaskResultProxy
    Dim TaskResultLKReply = Await TaskResultLKProxy.TaskResultLookupAsync("", False).ConfigureAwait(False)
    Dim TaskResultLKlist As New List(Of LKTaskResultViewModel)
    If TaskResultLKReply.Success Then
      For Each lkItem In TaskResultLKReply.ModelList
        Dim lkViewModel = New LKTaskResultViewModel
        lkViewModel.LKTaskResultModel = lkItem
        TaskResultLKlist.Add(lkViewModel)
      Next
      Me.TaskResultLK = TaskResultLKlist
    Else
      Me.TaskResultLK = New List(Of LKTaskResultViewModel)
    End If
    RaisePropertyChanged("AvailableTaskResultLK")
    RaisePropertyChanged("TaskResult_DisplayName")
    RaisePropertyChanged("TaskResult_DisplayName")

    'Load RegisterKey lookup
    Dim RegisterKeyLKProxy As New RegisterKeyProxy
    Dim RegisterKeyLKReply = Await RegisterKeyLKProxy.RegisterKeyLookupAsync("", False).ConfigureAwait(False)
    Dim RegisterKeyLKlist As New List(Of LKRegisterKeyViewModel)
    If RegisterKeyLKReply.Success Then
      For Each lkItem In RegisterKeyLKReply.ModelList
        Dim lkViewModel = New LKRegisterKeyViewModel
        lkViewModel.LKRegisterKeyModel = lkItem
        RegisterKeyLKlist.Add(lkViewModel)
      Next
      Me.RegisterKeyLK = RegisterKeyLKlist
    Else
      Me.RegisterKeyLK = New List(Of LKRegisterKeyViewModel)
    End If
    RaisePropertyChanged("AvailableRegisterKeyLK")
    RaisePropertyChanged("RegisterKey_DisplayName")
    RaisePropertyChanged("RegisterKey_DisplayName")

    ' Returns True even when some lookups failed, because failures only leave empty lists behind.
    Return True

  End Function

#End Region

  Public Async Function EnsureOwner_ContactLKLoaded() As Task
    ' For example, if the cached contact has ID 5 and Owner is now 7, the contact is reloaded; if
    ' both are 5, no call is made.
    If m_Owner_ContactLK Is Nothing OrElse m_Owner_ContactLK.ID <> Me.Owner Then
      Dim lkProxy As New ContactProxy
      Dim lkReply = Await lkProxy.ContactLookupItemAsync(Me.Owner, False)
      If lkReply.Success Then
        Me.m_Owner_ContactLK = New LKContactViewModel With {.LKContactModel = lkReply.Model}
        RaisePropertyChanged("Owner_ContactLK")
        RaisePropertyChanged("Owner_DisplayName")
        ' Passes the property name so the shared handler knows which lookup was filled.
        Me.LookupPopulated("Owner_ContactLK")
      Else
        ' On failure the old cached item stays, and because its ID still mismatches, the next call
        ' retries.
        DisplayErrorMessage("Lookup Contact", lkReply.ErrorContext, Nothing)
      End If
    End If
  End Function

  Public Async Function EnsureActivityPlanYear_ActivityPlanYearLKLoaded() As Task
    ' ActivityPlanYear is nullable, and a comparison against Nothing yields Nothing, which the If
    ' treats as False, so a cached item is then kept.
    If m_ActivityPlanYear_ActivityPlanYearLK Is Nothing OrElse m_ActivityPlanYear_ActivityPlanYearLK.ID <> Me.ActivityPlanYear Then
      Dim lkProxy As New ActivityPlanYearProxy
      Dim lkReply = Await lkProxy.ActivityPlanYearLookupItemAsync(Me.ActivityPlanYear.Value, False)
      If lkReply.Success Then
        Me.m_ActivityPlanYear_ActivityPlanYearLK = New LKActivityPlanYearViewModel With {.LKActivityPlanYearModel = lkReply.Model}
        RaisePropertyChanged("ActivityPlanYear_ActivityPlanYearLK")
        RaisePropertyChanged("ActivityPlanYear_DisplayName")
        Me.LookupPopulated("ActivityPlanYear_ActivityPlanYearLK")
      Else
        DisplayErrorMessage("Lookup ActivityPlanYear", lkReply.ErrorContext, Nothing)
      End If
    End If
  End Function

#End Region

End Class
