' Loads ActivityPlanModel lists from the server into this collection, each loader filtered by one
' key: school, activity, audition, venue or debtor. Every loader builds a fresh ActivityPlanProxy
' with the collection's UseMaster setting, awaits the filtered list call with the dependants mask,
' then hands the reply to LoadListAsync along with the ClearList flag. Only when the collection is
' not a dependency view model does it then await LoadLookupsAsync and store the result in
' LookupsLoaded. The reply is returned so callers can inspect the server result themselves.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class ActivityPlanViewModelCollection
  Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
  Implements IHelpPopup
  Implements IActivityClientViewModel
  Implements IExcelViewModel
#Region "Object Factory"

  ''' <summary>
  ''' A default of Nothing gives 0 for IncludeActivityPlanDependantsMask and False for ClearList, so
  ''' by default a mask of 0 is sent and LoadListAsync receives ClearList False.
  ''' </summary>
  Public Async Function GetItemsBySchoolIDAsync(ByVal SchoolID As Guid,
                                                Optional ByVal IncludeActivityPlanDependantsMask As Integer = Nothing,
                                                Optional ByVal ClearList As Boolean = Nothing) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
    ' A new proxy is created on each call; its second constructor argument is False in every
    ' loader here, and only UseMaster varies with the collection.
    Dim Reply = Await New ActivityPlanProxy(Me.UseMaster, False).GetActivityPlanModelListBySchoolIDAsync(SchoolID,
                                                                                                  IncludeActivityPlanDependantsMask)

    Await LoadListAsync(Reply, ClearList)

    ' Lookups load only after the list has been loaded; for a dependency view model this step is
    ' skipped and LookupsLoaded keeps its previous value.
    If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()

    Return Reply
  End Function

  Public Async Function GetItemsByActivityAsync(ByVal Activity As Guid,
                                                Optional ByVal IncludeActivityPlanDependantsMask As Integer = Nothing,
                                                Optional ByVal ClearList As Boolean = Nothing) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
    Dim Reply = Await New ActivityPlanProxy(Me.UseMaster, False).GetActivityPlanModelListByActivityAsync(Activity,
                                                                                                  IncludeActivityPlanDependantsMask)

    Await LoadListAsync(Reply, ClearList)

    If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()

    Return Reply
  End Function
  Public Async Function GetItemsByAuditionAsync(ByVal Audition As Guid,
                                                Optional ByVal IncludeActivityPlanDependantsMask As Integer = Nothing,
                                                Optional ByVal ClearList As Boolean = Nothing) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
    Dim Reply = Await New ActivityPlanProxy(Me.UseMaster, False).GetActivityPlanModelListByAuditionAsync(Audition,
                                                                                                  IncludeActivityPlanDependantsMask)

    Await LoadListAsync(Reply, ClearList)

    If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()

    Return Reply
  End Function

  ''' <summary>
  ''' Unlike the first three loaders, ClearList defaults to an explicit False here, which is the
  ''' same value that Nothing gives a Boolean.
  ''' </summary>
  Public Async Function GetItemsByVenueIDAsync(ByVal VenueID As Guid,
                                               Optional ByVal IncludeActivityPlanDependantsMask As Integer = Nothing,
                                               Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
    Dim Reply = Await New ActivityPlanProxy(Me.UseMaster, False).GetActivityPlanModelListByVenueIDAsync(VenueID,
                                                                                                 IncludeActivityPlanDependantsMask)

    Await LoadListAsync(Reply, ClearList)

    If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()

    Return Reply
  End Function

  ''' <summary>
  ''' The debtor loader follows the same sequence, and the reply it returns is the same object that
  ''' was passed to LoadListAsync.
  ''' </summary>
  Public Async Function GetItemsByDebtorAsync(ByVal Debtor As Guid,
                                         Optional ByVal IncludeActivityPlanDependantsMask As Integer = Nothing,
                                         Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
    Dim Reply = Await New ActivityPlanProxy(Me.UseMaster, False).GetActivityPlanModelListByDebtorAsync(Debtor,
                                                                                                  IncludeActivityPlanDependantsMask)

    Await LoadListAsync(Reply, ClearList)

    If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()

    Return Reply
  End Function

#End Region 'Object Factory

End Class
