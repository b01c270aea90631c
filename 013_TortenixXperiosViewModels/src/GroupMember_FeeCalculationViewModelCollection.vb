Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class GroupMember_FeeCalculationViewModelCollection
    Inherits ListBaseViewModelCollection(Of GroupMember_FeeCalculationViewModel)

    ''' <summary>
    ''' Empty Constructor to be used when needing to create a new list.
    ''' The ViewModels Created will not be attached to this ParentViewModel.
    ''' </summary>
    Public Sub New()

        ' do not load any ViewModels in this collection.
        IsDependancyViewModel = False

        'Default values
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
     ''' Register the root and parent view models.<br />
    ''' ViewModels Created will be attached to this ParentViewModel.
    ''' </summary>
    ''' <param name="RootViewModel">The active root view model.</param>
    ''' <param name="ParentViewModel">The view model that will be the owning GroupMember_FeeCalculationModelList</param>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel

        ' Unlike the empty constructor, this one does not set IsDependancyViewModel.
        Me.ComplexViewModel = False

        'Default values
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Create a new GroupMember_FeeCalculation ViewModel for the given GroupMember_FeeCalculation Model
    ''' </summary>
    ''' <param name="GroupMember_FeeCalculationModel">The Model that is to be wrapped by the ViewModel.</param>
    ''' <returns>The newly created GroupMember_FeeCalculation ViewModel.</returns>
    Public Function Add([GroupMember_FeeCalculationModel] As GroupMember_FeeCalculationModel) As GroupMember_FeeCalculationViewModel

        ' The item is built with this collection as its parent and wraps the given model.
        ' Nothing in this method puts it in VmList.
        Dim item As GroupMember_FeeCalculationViewModel = New GroupMember_FeeCalculationViewModel(Me, True) With {.ItemModel = [GroupMember_FeeCalculationModel]}

        Return item

    End Function

    ''' <summary>
    ''' Retrieve the list of GroupMember_FeeCalculation Models from the Sql Database and add a ViewModel for each Model row
    ''' in the list.
    ''' </summary>
    ''' <returns> The data list.</returns>
    Public Async Function GetItemsAsync(AcademicYear As Guid, AcademicYearTerm As Guid, StartDate As Date, ActivityRate As Guid,
    Subsidy As Guid, Remission As Guid, DiscountCodeID As Guid, GroupMemberID As Guid, Debtor As Guid,
    GroupID As Guid, PupilID As Guid, VATCode As Guid, ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of GroupMember_FeeCalculationModel))
        'Run the Sql query to retrieve the data
        Dim serverReply As ServerModelListReplyContext(Of GroupMember_FeeCalculationModel) = Await New GroupMemberProxy(Me.UseMaster, False).FeeCalculationAsync(AcademicYear, AcademicYearTerm, StartDate, ActivityRate, Subsidy, Remission, DiscountCodeID, GroupMemberID, Debtor, GroupID, PupilID, VATCode, ServiceType)

        ' The load finishes before the reply is returned, so the caller gets a filled VmList.
        ' The caller must still check Success, because a failed reply is returned here as
        ' well.
        Await Me.LoadListAsync(serverReply)

        ' field the function call with the return list
        Return serverReply

    End Function

    ''' <summary>
    ''' Load the list GroupMember_FeeCalculation models into the collections models and
    ''' build the appropriate GroupMember_FeeCalculation view models.
    ''' </summary>
    ''' <param name="ServerReply">The ServerReply Object with the Model List data to be inserted into the Collection ViewModel</param>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of GroupMember_FeeCalculationModel)) As Task
    ' check that we have a reply
        If ServerReply.Success Then

            ' clear the existing list
            Call VmList.Clear()

            ' work through the data, create GroupMember_FeeCalculation ViewModel for each
            For Each item As GroupMember_FeeCalculationModel In ServerReply.ModelList
                ' Each model is wrapped and fully loaded, one after another in server order.
                ' An empty ModelList therefore leaves VmList empty after the clear.
                Dim vm = New GroupMember_FeeCalculationViewModel(Me, True) With {.ItemModel = item}

                ' The item's own data load finishes before its child collections are attached
                ' and filled.
                Await vm.InitialiseDataloadAsync()

                ' Each child collection gets this collection as its parent, not the item view
                ' model, and is then filled from the matching list on the same model.
                vm.GroupMember_FeeCalculation_TermNoViewModelCollection = New GroupMember_FeeCalculation_TermNoViewModelCollection(RootViewModel, Me)
                Await vm.GroupMember_FeeCalculation_TermNoViewModelCollection.LoadListAsync(item.GroupMember_FeeCalculation_TermNoModelList)

                vm.GroupMember_FeeCalculation_SiblingActivityViewModelCollection = New GroupMember_FeeCalculation_SiblingActivityViewModelCollection(RootViewModel, Me)
                Await vm.GroupMember_FeeCalculation_SiblingActivityViewModelCollection.LoadListAsync(item.GroupMember_FeeCalculation_SiblingActivityModelList)

                vm.GroupMember_FeeCalculation_ActivityNoViewModelCollection = New GroupMember_FeeCalculation_ActivityNoViewModelCollection(RootViewModel, Me)
                Await vm.GroupMember_FeeCalculation_ActivityNoViewModelCollection.LoadListAsync(item.GroupMember_FeeCalculation_ActivityNoModelList)

                vm.GroupMember_FeeCalculation_PaymentScheduleViewModelCollection = New GroupMember_FeeCalculation_PaymentScheduleViewModelCollection(RootViewModel, Me)
                Await vm.GroupMember_FeeCalculation_PaymentScheduleViewModelCollection.LoadListAsync(item.GroupMember_FeeCalculation_PaymentScheduleModelList)

                vm.GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection = New GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection(RootViewModel, Me)
                Await vm.GroupMember_FeeCalculation_ServiceTypeCategoryViewModelCollection.LoadListAsync(item.GroupMember_FeeCalculation_ServiceTypeCategoryModelList)

            Next

            ' This is raised once after every item is built, not once per item, and only when
            ' the reply succeeded. A failed reply skips the clear, so the previous items stay
            ' in VmList.
            RaisePropertyChanged("VmList")

        End If

        'Flag the observers that the data content may have changed
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Last)

    End Function

End Class
