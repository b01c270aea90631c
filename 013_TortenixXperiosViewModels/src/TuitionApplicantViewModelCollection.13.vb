' Fetches tuition applicant lists from the server filtered by one Guid (hire, interest source,
' leave reason or additional information form) and loads them into this collection. Each loader
' follows the same sequence. It creates a proxy, awaits the filtered list, and passes the reply to
' LoadListAsync. Then, unless IsDependancyViewModel is set, it refreshes LookupsLoaded. Lookups
' are loaded only after the list load completes, and the server reply context is returned to the
' caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModelCollection

  ''' <summary>
  ''' Load the items from the system based on a hire ID
  ''' </summary>
  Public Async Function GetItemsByHireIDAsync(ByVal HireID As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

    Dim ModelContext As ServerModelListReplyContext(Of TuitionApplicantModel)
    ' A new proxy is built on every call, taking the shared UseMaster setting.
    Dim Proxy As New DataProxy.TuitionApplicantProxy(UseMaster, False)

    ModelContext = Await Proxy.GetTuitionApplicantModelListByHireIDAsync(HireID)

    ' ClearList is forwarded unchanged, so LoadListAsync alone decides what happens to items
    ' already in the collection.
    Await LoadListAsync(ModelContext, ClearList)

    ' When IsDependancyViewModel is True, lookups are skipped and LookupsLoaded keeps its previous
    ' value.
    If IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await LoadLookupsAsync()
    End If

    ' The raw reply context is returned so callers can inspect the server result after the list is
    ' loaded.
    Return ModelContext

  End Function

  ''' <summary>
  ''' Load the items from the system based on an interest source id
  ''' </summary>
  Public Async Function GetItemsByInterestSourceAsync(ByVal InterestSource As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

    Dim ModelContext As ServerModelListReplyContext(Of TuitionApplicantModel)
    Dim Proxy As New DataProxy.TuitionApplicantProxy(UseMaster, False)

    ModelContext = Await Proxy.GetTuitionApplicantModelListByInterestSourceAsync(InterestSource)

    Await LoadListAsync(ModelContext, ClearList)

    If IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return ModelContext

  End Function

  ''' <summary>
  ''' Load the items from the system based on the leave reason
  ''' </summary>
  Public Async Function GetItemsByLeaveReasonAsync(ByVal LeaveReason As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

    Dim ModelContext As ServerModelListReplyContext(Of TuitionApplicantModel)
    Dim Proxy As New DataProxy.TuitionApplicantProxy(UseMaster, False)

    ModelContext = Await Proxy.GetTuitionApplicantModelListByLeaveReasonAsync(LeaveReason)

    Await LoadListAsync(ModelContext, ClearList)

    If IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return ModelContext

  End Function

  ''' <summary>
  ''' Load the items from the system based on an additional information form id
  ''' </summary>
  Public Async Function GetItemsByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))

    Dim ModelContext As ServerModelListReplyContext(Of TuitionApplicantModel)
    Dim Proxy As New DataProxy.TuitionApplicantProxy(UseMaster, False)

    ' Apart from this proxy call and its filter, the steps match the hire ID loader.
    ModelContext = Await Proxy.GetTuitionApplicantModelListByAdditionalInformationFormAsync(AdditionalInformationForm)

    Await LoadListAsync(ModelContext, ClearList)

    If IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return ModelContext

  End Function

End Class
