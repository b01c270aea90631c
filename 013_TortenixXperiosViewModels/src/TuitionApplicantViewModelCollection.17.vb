' Fetches tuition applicant models for an activity plan and academic year and turns them into view
' models in this collection. The public fetch hands the server reply to LoadListAsync, then loads
' lookups unless the collection is a dependency. LoadDependantListAsync reuses view models already
' in VmList, matched by TuitionApplicant, and also loads their linked tables.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class TuitionApplicantViewModelCollection

#Region "Data Loading - List"

    Public Overloads Async Function GetItemsByActivityPlanAcademicYearAsync(ActivityPlan As Guid?, AcademicYear As Guid?, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
        Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel)
        ServerReply = Await (New TuitionApplicantProxy(Me.UseMaster, False)).GetTuitionApplicantModelListByActivityPlanAcademicYearAsync(ActivityPlan, AcademicYear)

        ' By default ClearList is False, so new items are appended to the existing list.
        Await Me.LoadListAsync(ServerReply, ClearList)
        ' Lookups load even when the reply failed, and the result is kept in LookupsLoaded.
        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

#End Region


#Region "Data Loading - Utitlity"

    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicantModel), Optional ClearList As Boolean = True) As Task

        ' A failed reply leaves VmList untouched and raises no change notifications.
        If ServerReply.Success Then
            If ClearList Then
                VmList.Clear()
            End If

            For Each dm In ServerReply.ModelList

                ' The new view model is not stored here; only its data-load initialisation is
                ' awaited.
                Await CType(New TuitionApplicantViewModel(Me, True, dm, Nothing, False), ListItemBaseViewModel).InitialiseDataloadAsync()

            Next

            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))


        End If

    End Function

    Public Overloads Async Function LoadDependantListAsync(ItemList As List(Of TuitionApplicantModel)) As Task
        For Each dm In ItemList

            Dim vm As TuitionApplicantViewModel
            ' If several entries share a TuitionApplicant, only the first one gets the new model.
            vm = CType(VmList.Where(Function(a) CType(a, TuitionApplicantViewModel).TuitionApplicant = dm.TuitionApplicant).FirstOrDefault, TuitionApplicantViewModel)
            If vm Is Nothing Then
                vm = New TuitionApplicantViewModel(Me, True, dm, Nothing, False)
            Else
                vm.ItemModel = dm
            End If

            Await CType(vm, ListItemBaseViewModel).InitialiseDataloadAsync()

            Await (vm.GetLinkedTablesAsync)


        Next dm

    End Function


#End Region


End Class
