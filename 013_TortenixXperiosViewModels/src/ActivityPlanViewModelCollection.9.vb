' Fills the view-model list from ActivityPlanProxy calls: a lookup by VAT code, a single plan with
' optional year dependants, a paged list, and a list by centre. Each method opens a proxy with
' UseMaster, awaits the server reply and loads ActivityPlanViewModel entries. The single-item and
' by-centre loads then load lookups unless this collection is a dependency view model. Awaits use
' ConfigureAwait(True), so each step resumes on the calling context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor


Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup
    Implements IActivityClientViewModel
    Implements IExcelViewModel

    ''' <summary>
    ''' When ClearList is False the results are merged: no view model is built for a model whose ID
    ''' is already in VmList, so repeated lookups do not duplicate entries.
    ''' </summary>
    Public Async Function GetLookupByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If
        Using proxy As New ActivityPlanProxy(UseMaster)
            Dim reply = Await proxy.ActivityPlanLookupByVATCodeAsync(VATCode)
            If reply.Success = False Then
                ' On failure the reply is returned at once, leaving the list as it was, or empty
                ' if ClearList was True.
                Return reply.ToServerReplyContext
            Else
                For Each model In reply.ModelList
                    If ClearList OrElse Me.VmList.Any(Function(s) s.ID = model.ID) = False Then
                        Await New ActivityPlanViewModel(Me, True, Nothing, New LKActivityPlanViewModel With {.LKActivityPlanModel = model}).InitialiseDataloadAsync().ConfigureAwait(True)
                    End If
                Next
            End If
        End Using
        ' On success a new ServerReplyContext is returned, not the proxy reply.
        Return New ServerReplyContext
    End Function

    Public Async Function GetItemAsync(ID As Guid, ActivityPlanDependantsFlag As ActivityPlanDependantEnum) As Task(Of ServerReplyContext)
        Dim proxy As New ActivityPlanProxy(UseMaster)
        Dim reply = Await proxy.GetActivityPlanModelAsync(ID, ActivityPlanDependantsFlag)
        If reply.Success = True AndAlso reply.Model IsNot Nothing Then
            ' VmList is cleared only once a model has arrived, so a failed or empty fetch keeps
            ' the current list.
            Me.VmList.Clear()
            Dim newActivityPlanViewModel As New ActivityPlanViewModel(Me, True, reply.Model)
            Await newActivityPlanViewModel.InitialiseDataloadAsync().ConfigureAwait(True)

            ' The flag is a bit mask, and year view models load only when the
            ' ActivityPlanYearModel bit was requested.
            If (ActivityPlanDependantsFlag And ActivityPlanDependantEnum.ActivityPlanYearModel) Then
                Await newActivityPlanViewModel.ActivityPlanYearViewModelCollection.LoadDependantListAsync(reply.Model.ActivityPlanYearModels).ConfigureAwait(True)
            End If


            '*****************************
            ' Load lookups (Cost centres, Asset store items, products etc)
            ' if this is not a dependant view model
            '*****************************
            If Not Me.IsDependancyViewModel Then
                Dim thisVM = Me ' Capture reference so we can access it from Async Task
                thisVM.LookupsLoaded = Await LoadLookupsAsync().ConfigureAwait(True)
            End If

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If

        ' The proxy reply is returned whether or not it succeeded.
        Return reply
    End Function


    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Using proxy As New ActivityPlanProxy(UseMaster)
            Dim reply = Await proxy.GetActivityPlanModelListAsync(
                XperiosViewModel.IncludeArchive,
                Offset,
                Take)

            ' Offset = 0 is True only for the first page: Offset 0 gives True and Offset 50 gives
            ' False. GetItemsByCentreIDAsync passes ClearList in this position.
            Await LoadListAsync(reply, Offset = 0).ConfigureAwait(True)
            Return reply.ToServerReplyContext
        End Using
    End Function

    Public Async Function GetItemsByCentreIDAsync(CentreID As Guid,
                                                  Optional IncludeActivityPlanDependantsMask As Integer = Nothing,
                                                  Optional ClearList As Boolean = False
                                                  ) As Task(Of ServerModelListReplyContext(Of ActivityPlanModel))
        Dim proxy As New ActivityPlanProxy(UseMaster)
        Dim reply = Await proxy.GetActivityPlanModelListByCentreIDAsync(CentreID, IncludeActivityPlanDependantsMask)
        Await LoadListAsync(reply, ClearList).ConfigureAwait(True)

        ' Lookups load after the list, and their result is stored in LookupsLoaded.
        If IsDependancyViewModel = False Then
            Dim thisVM = Me ' Capture reference so we can access it from Async Task
            thisVM.LookupsLoaded = Await LoadLookupsAsync().ConfigureAwait(True)
        End If

        Return reply
    End Function


End Class
