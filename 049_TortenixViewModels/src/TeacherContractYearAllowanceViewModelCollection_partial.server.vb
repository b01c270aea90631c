' Loads allowance records for teacher contract years from the server through
' TeacherContractYearAllowanceProxy, wraps them in view models, and sends changed records back in
' one batch. GetItem fetches a single record. The two GetItemsBy methods fetch lists and pass them
' to LoadList. All three then call LoadLookups unless the collection is a dependency, in which
' case ParentViewModel supplies the lookups. LoadLookups fills the activity and contract-year
' lookups once per instance, guarded by LookupsLoaded. UpdateListAsync sends only added, modified
' or deleted models and reports progress to the parent record card.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Client
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy

Partial Public Class TeacherContractYearAllowanceViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherContractYearAllowanceViewModel)

    ''' <summary>
    ''' The server reply is returned in every case. The list is cleared and rebuilt only when the
    ''' call succeeds and carries a model, so a failed or empty reply leaves the current items and
    ''' selection untouched.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

            Dim ClientProxy As New TeacherContractYearAllowanceProxy
            Dim ServerReply = Await ClientProxy.GetTeacherContractYearAllowanceAsync(ID, False)
            If ServerReply.Success Then


                If Not IsNothing(ServerReply.Model) Then
                    ' Create a new LIST object
                    vmList.Clear()
                    ' Populate the ViewModels

                    Dim NewTeacherContractYearAllowanceViewModel As New TeacherContractYearAllowanceViewModel(Me, True)
                    NewTeacherContractYearAllowanceViewModel.ItemModelBase = ServerReply.Model

                    ' Dependency collections read their lookups from ParentViewModel, so only a
                    ' standalone collection fetches them here.
                    If Not IsDependancyViewModel Then
                        Dim T = LoadLookups()
                        LookupsLoaded = Await T

                    End If
                    'Set the current item to be the first item in the list
                    SetSelected(-1, True)


                    ' Update the BINDING property so that the UI can be update. 
                    RaisePropertyChanged("vmList")
                    RaisePropertyChanged("vmFilteredList")

                End If

            End If

            Return ServerReply

    End Function
    ''' <summary>
    ''' Both list fetches follow the same flow. LoadList replaces the items on success, then a
    ''' standalone collection loads its lookups. The reply is returned even on failure so the caller
    ''' can check Success.
    ''' </summary>
    Public Async Function GetItemsByTeacherContractYear(TeacherContractYear As Guid) As Task(Of ServerModelListReplyContext(Of TeacherContractYearAllowanceModel))

        Dim ClientProxy As New TeacherContractYearAllowanceProxy
        Dim ServerReply = Await ClientProxy.GetTeacherContractYearAllowanceByTeacherContractYearAsync(TeacherContractYear, False)
        LoadList(ServerReply)
        If IsDependancyViewModel Then


        Else
            Dim T = LoadLookups()
            LookupsLoaded = Await T
        End If
        Return ServerReply

    End Function
    Public Async Function GetItemsByAllowance(Allowance As Guid) As Task(Of ServerModelListReplyContext(Of TeacherContractYearAllowanceModel))

        Dim ClientProxy As New TeacherContractYearAllowanceProxy
        Dim ServerReply = Await ClientProxy.GetTeacherContractYearAllowanceByAllowanceAsync(Allowance, False)
        LoadList(ServerReply)
        If IsDependancyViewModel Then


        Else
            Dim T = LoadLookups()
            LookupsLoaded = Await T
        End If
        Return ServerReply

    End Function
    ''' <summary>
    ''' When nothing is pending, no server call is made and a newly constructed ServerReplyContext
    ''' is returned.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim SR As New ServerReplyContext
        Dim ClientProxy As New TeacherContractYearAllowanceProxy

        ' Items without a model are skipped. For example, three items (one modified, one
        ' unchanged, one with no model) give a one-element batch.
        Dim ModelList = vmList.Where(Function(x) (Not IsNothing(x.ItemModelBase) AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted())).Select(Function(x) x.ItemModel).ToList


        If ModelList.Count > 0 Then
            Dim ServerReply = Await ClientProxy.UpdateTeacherContractYearAllowanceListAsync(ModelList, False)

            SR = ServerReply
            ' UpdateProgress rises once per batch sent. IncrementUpdateStages counts a stage under
            ' the same pending-change test, so the two counters stay level when the list does not
            ' change between the calls.
            If Not IsNothing(ParentRecordCardViewModel) Then ParentRecordCardViewModel.UpdateProgress += 1
        End If


        Return SR
    End Function
    ''' <summary>
    ''' LookupsLoaded is set before the first await, so a second call made while the fetches are
    ''' running returns True at once instead of fetching again. The method returns True even when a
    ''' lookup fetch fails.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded Then Return True
        LookupsLoaded = True
        If Not IsDependancyViewModel Then

            Dim ActivityModelProxy As New ActivityProxy
            Dim ActivityServerReply = Await ActivityModelProxy.ActivityLookupAsync("", False)
            Dim LKList = New List(Of LKActivityViewModel)

            ' On failure the lookup is set to an empty list rather than left unset, so the
            ' Available filters still have a list to work on.
            If ActivityServerReply.Success Then
                For Each LK As Models.LKActivityModel In ActivityServerReply.ModelList
                    Dim Model As New LKActivityViewModel With {.LKActivityModel = LK}
                    LKList.Add(Model)
                Next
                ActivityLK = LKList

            Else
                'We could not connect to the server - we should display an error message due to the lack of connectivity. 
                ActivityLK = New List(Of LKActivityViewModel)

            End If
            RaisePropertyChanged("AvailableActivityLK")
            RaisePropertyChanged("Activity_DisplayName")
            RaisePropertyChanged("Allowance_DisplayName")
            Dim TeacherContractYearModelProxy As New TeacherContractYearProxy
            Dim TeacherContractYearServerReply = Await TeacherContractYearModelProxy.TeacherContractYearLookupAsync("", False)
            Dim TeacherContractYearLKList = New List(Of LKTeacherContractYearViewModel)

            If TeacherContractYearServerReply.Success Then
                For Each LK As Models.LKTeacherContractYearModel In TeacherContractYearServerReply.ModelList
                    Dim Model As New LKTeacherContractYearViewModel With {.LKTeacherContractYearModel = LK}
                    TeacherContractYearLKList.Add(Model)
                Next
                TeacherContractYearLK = TeacherContractYearLKList

            Else
                'We could not connect to the server - we should display an error message due to the lack of connectivity. 
                TeacherContractYearLK = New List(Of LKTeacherContractYearViewModel)

            End If
            RaisePropertyChanged("AvailableTeacherContractYearLK")
            RaisePropertyChanged("TeacherContractYear_DisplayName")
            RaisePropertyChanged("TeacherContractYear_DisplayName")
        End If
        Return True
    End Function
End Class
