' Loads the lookup lists a resource record card needs and reacts when its tabs change. LoadLookups
' fetches resource groups, types and locations once per instance, wraps each returned model in its
' lookup view model and raises change notifications so bound lists and display names refresh.
' LoadListLookups fetches the category or repairer list on demand, and InitialiseViewModel starts
' the category load in the background. TabIndexChanged builds and loads the hire assignment
' collection the first time the assignments tab is shown, then refreshes the toolbar.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Partial Public Class ResourceViewModel
    Inherits RecordCardBaseViewModel(Of ResourceModel)
    
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded = False Then
            ' The flag is set before the first await, so a second call made while loading is still
            ' under way returns True at once without fetching, and a fetch that throws leaves the
            ' flag set, so these lookups are not retried.
            LookupsLoaded = True

            Dim Proxy As ResourceGroupProxy
            Dim Reply As ServerLKModelListReplyContext(Of LKResourceGroupModel)
            Proxy = New ResourceGroupProxy
            ' Because of ConfigureAwait(False), the assignments and notifications that follow may
            ' run on a thread other than the caller's.
            Reply = Await Proxy.ResourceGroupLookupAsync("", False).ConfigureAwait(False)

            Dim GroupList As New List(Of LKResourceGroupViewModel)
            If Reply.Success = True Then
                For Each GroupModel As LKResourceGroupModel In Reply.ModelList
                    Dim GroupVM As LKResourceGroupViewModel = New LKResourceGroupViewModel
                    GroupVM.LKResourceGroupModel = GroupModel
                    GroupList.Add(GroupVM)
                Next
                ResourceGroupLK = GroupList
            Else
                ' A failed reply yields an empty list rather than Nothing, and no error is shown,
                ' unlike LoadListLookups.
                ResourceGroupLK = New List(Of LKResourceGroupViewModel)
            End If
            ' Raised only after the list is assigned, so bindings re-read the filled list.
            RaisePropertyChanged("AvailableResourceGroupLK")
            RaisePropertyChanged("ResourceGroup_DisplayName")
            RaisePropertyChanged("ResourceGroup_DisplayName")

            Dim Proxy2 As ResourceTypeProxy
            Dim Reply2 As ServerLKModelListReplyContext(Of LKResourceTypeModel)
            Proxy2 = New ResourceTypeProxy
            Reply2 = Await Proxy2.ResourceTypeLookupAsync("", False).ConfigureAwait(False)

            Dim TypeList As New List(Of LKResourceTypeViewModel)
            If Reply2.Success = True Then
                For Each GroupModel As LKResourceTypeModel In Reply2.ModelList
                    Dim GroupVM As LKResourceTypeViewModel = New LKResourceTypeViewModel
                    GroupVM.LKResourceTypeModel = GroupModel
                    TypeList.Add(GroupVM)
                Next
                ResourceTypeLK = TypeList
            Else
                ResourceTypeLK = New List(Of LKResourceTypeViewModel)
            End If
            RaisePropertyChanged("AvailableResourceTypeLK")
            RaisePropertyChanged("ResourceType_DisplayName")
            RaisePropertyChanged("ResourceType_DisplayName")


            Dim Proxy3 As ResourceLocationProxy
            Dim Reply3 As ServerLKModelListReplyContext(Of LKResourceLocationModel)
            Proxy3 = New ResourceLocationProxy
            Reply3 = Await Proxy3.ResourceLocationLookupAsync("", False).ConfigureAwait(False)

            Dim LocationList As New List(Of LKResourceLocationViewModel)
            If Reply3.Success = True Then
                For Each GroupModel As LKResourceLocationModel In Reply3.ModelList
                    Dim GroupVM As LKResourceLocationViewModel = New LKResourceLocationViewModel
                    GroupVM.LKResourceLocationModel = GroupModel
                    LocationList.Add(GroupVM)
                Next
                ResourceLocationLK = LocationList
            Else
                ResourceLocationLK = New List(Of LKResourceLocationViewModel)
            End If
            RaisePropertyChanged("AvailableResourceLocationLK")
            RaisePropertyChanged("ResourceLocation_DisplayName")
            RaisePropertyChanged("ResourceLocation_DisplayName")
        End If
        ' Returns True whether the lookups succeeded, failed or were already loaded.
        Return True
    End Function
    Public Enum vmResourceListLookupEnum
        ResourceCategory
        Repairer
    End Enum
    ''' <summary>
    ''' Each branch fetches only while its list is Nothing. On a failed reply it shows an error and
    ''' exits with the list still Nothing, so a later call tries again.
    ''' </summary>
    Public Async Function LoadListLookups(ListLookup As vmResourceListLookupEnum) As Task
        Select Case ListLookup
            Case vmResourceListLookupEnum.ResourceCategory
                If ResourceCategoryLK Is Nothing Then
                    Dim Proxy As ResourceCategoryProxy
                    Proxy = New ResourceCategoryProxy
                    Dim Reply As ServerLKModelListReplyContext(Of LKResourceCategoryModel) = Await Proxy.ResourceCategoryLookupAsync("", False)
                    If Reply.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading ResourceCategory Lookup", Reply.ErrorContext.ToString)
                        Exit Function
                    End If
                    ' The new list is assigned before it is filled, so a later call sees it as
                    ' non-Nothing and skips the fetch.
                    ResourceCategoryLK = New List(Of LKResourceCategoryViewModel)
                    For Each Result As LKResourceCategoryModel In Reply.ModelList
                        Dim VM As LKResourceCategoryViewModel = New LKResourceCategoryViewModel
                        VM.LKResourceCategoryModel = Result
                        ResourceCategoryLK.Add(VM)
                    Next
                    RaisePropertyChanged("ResourceCategoryLK")
                End If

            Case vmResourceListLookupEnum.Repairer
                If RepairerLK Is Nothing Then
                    Dim Proxy As RepairerProxy
                    Proxy = New RepairerProxy
                    Dim Reply As ServerLKModelListReplyContext(Of LKRepairerModel) = Await Proxy.RepairerLookupAsync("", False)
                    If Reply.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Error Loading Repairer Lookup", Reply.ErrorContext.ToString)
                        Exit Function
                    End If
                    RepairerLK = New List(Of LKRepairerViewModel)
                    For Each Result As LKRepairerModel In Reply.ModelList
                        Dim VM As LKRepairerViewModel = New LKRepairerViewModel
                        VM.LKRepairerModel = Result
                        RepairerLK.Add(VM)
                    Next
                    RaisePropertyChanged("RepairerLK")
                End If
        End Select
    End Function
    Public Overrides Sub InitialiseViewModel()
        ' The category load runs in the background, so this returns before the list arrives. The
        ' repairer list is not loaded here, only when requested.
        Task.Run(Async Function()
                     Await LoadListLookups(vmResourceListLookupEnum.ResourceCategory)
                 End Function)
    End Sub

    ''' <summary>
    ''' Enum values follow declaration order, so tabDetail is 0 and tabAssignments is 1, matching
    ''' the integer tab index.
    ''' </summary>
    Public Enum TabIndexEnum
        tabDetail
        tabAssignments
    End Enum
    Public Overrides Async Sub TabIndexChanged(TabIndex As Integer)
        MyBase.TabIndexChanged(TabIndex)
        Select Case TabIndex
            ' A TabIndex of 1 selects this case. Index 0, or any other value, only refreshes the
            ' toolbar.
            Case TabIndexEnum.tabAssignments
                ' The collection is assigned before its load is awaited, so returning to the tab
                ' while the first load runs does not start a second load. Later visits reuse the
                ' loaded collection.
                If HireAssignmentViewModelCollection Is Nothing Then
                    HireAssignmentViewModelCollection = New HireAssignmentViewModelCollection(Me, ParentContainerViewModel, Me, True)
                    Await HireAssignmentViewModelCollection.LoadAssignmentsByResourceAsync(ResourceID)
                End If
        End Select
        ' On the first visit to the assignments tab this runs only after the assignments finish
        ' loading. Otherwise it runs immediately.
        RefreshToolBar()
    End Sub

End Class
