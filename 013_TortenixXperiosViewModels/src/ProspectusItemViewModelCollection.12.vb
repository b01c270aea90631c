' Loads prospectus item view models from a ProspectusItemProxy in one of four ways: a single item
' with chosen dependants, a paged list, or lists filtered by activity or by activity plan. Each
' method builds its proxy with the collection's UseMaster setting and hands the server reply to
' the caller. The list methods feed replies through LoadListAsync. The single-item and filtered
' paths then load lookups, but only when this collection is not a dependency view model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

    ''' <summary>
    ''' Given an ID, loads the model, defers to LoadFromModel to configure the view model
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid _
                                       , ProspectusItemDependantsFlag As ProspectusItemDependantEnum) As Task(Of ServerReplyContext)
        Dim Context As ServerModelReplyContext(Of ProspectusItemModel)
        Dim NewViewModel As ProspectusItemViewModel
        Dim dal As ProspectusItemProxy
        Dim reply As ServerReplyContext

        dal = New ProspectusItemProxy(Me.UseMaster, False)
        Context = Await dal.GetProspectusItemModelAsync(ID, ProspectusItemDependantsFlag)
        If Context.Success = True Then
            If Context.Model IsNot Nothing Then
                ' The list is cleared only after a successful fetch that returned a model, so a
                ' failed or empty lookup leaves the current items in place.
                Me.VmList.Clear()
                NewViewModel = New ProspectusItemViewModel(Me, True, Context.Model, Nothing, False)
                reply = Await NewViewModel.InitialiseDataloadAsync()
                ' Each dependant set is a bit in the flag, so passing Subjects Or Languages loads
                ' both child collections, and a flag without either bit loads neither.
                If (ProspectusItemDependantsFlag And ProspectusItemDependantEnum.Subjects) = ProspectusItemDependantEnum.Subjects Then
                    Await NewViewModel.ProspectusItemSubjectViewModelCollection.LoadDependantListAsync(Context.Model.ProspectusItemSubjectModels)
                End If
                If (ProspectusItemDependantsFlag And ProspectusItemDependantEnum.Languages) = ProspectusItemDependantEnum.Languages Then
                    Await NewViewModel.ProspectusItemLanguageViewModelCollection.LoadDependantListAsync(Context.Model.ProspectusItemLanguageModels)
                End If

                If Me.IsDependancyViewModel = False Then
                    Me.LookupsLoaded = Await Me.LoadLookupsAsync()
                End If
                ' Notifications go out for both lists so that bindings to the filtered view
                ' refresh as well.
                Me.RaisePropertyChanged(NameOf(Me.VmList))
                Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))

            End If
        End If

        ' The context is returned whether or not the fetch succeeded, so callers must check
        ' Success themselves.
        Return Context
    End Function

    ''' <summary>
    ''' Gets the Prospectus Items
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim ctxServer As ServerModelListReplyContext(Of ProspectusItemModel)

        Using dal As New ProspectusItemProxy(Me.UseMaster, False)
            ctxServer = Await dal.GetProspectusItemModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset = 0 becomes the clear flag, so the first page replaces the list while later
            ' pages, such as Offset 50, pass False.
            Await LoadListAsync(ctxServer, Offset = 0)
            Return ctxServer.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Given an activity, will fetch the prospectuses
    ''' </summary>
    Public Async Function GetItemsByActivityAsync(Activity As Guid _
                                       , Optional IncludeProspectusItemDependantsMask As Integer = 0 _
                                       , Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))

        Dim ctxSvr As ServerModelListReplyContext(Of ProspectusItemModel)

        ' The integer mask goes to the proxy unchanged; the default of 0 is passed as is.
        ctxSvr = Await New ProspectusItemProxy(Me.UseMaster, False).GetProspectusItemModelListByActivityAsync(Activity, IncludeProspectusItemDependantsMask)
        Await LoadListAsync(ctxSvr, ClearList)
        ' Lookups load after the list, and only for a collection that is not a dependency view
        ' model.
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return ctxSvr

    End Function

    ''' <summary>
    ''' Given an activity plan, will fetch the prospectuses
    ''' </summary>
    Public Async Function GetItemsByActivityPlanAsync(ActivityPlan As Guid _
                                       , Optional IncludeProspectusItemDependantsMask As Integer = 0 _
                                       , Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))

        Dim ctxSvr As ServerModelListReplyContext(Of ProspectusItemModel)

        ctxSvr = Await New ProspectusItemProxy(Me.UseMaster, False).GetProspectusItemModelListByActivityPlanAsync(ActivityPlan, IncludeProspectusItemDependantsMask)
        Await LoadListAsync(ctxSvr, ClearList)
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return ctxSvr

    End Function

End Class
