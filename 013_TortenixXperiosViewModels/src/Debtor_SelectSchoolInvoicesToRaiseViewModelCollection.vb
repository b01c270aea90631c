Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums

''' <summary>
''' Selectable list of school invoices that can be raised for a given academic year and term.
''' </summary>
Public Class Debtor_SelectSchoolInvoicesToRaiseViewModelCollection
    Inherits ListBaseViewModelCollection(Of Debtor_SelectSchoolInvoicesToRaiseViewModel)

    ''' <summary>
    ''' Sets no parents and does not call InitialiseViewModel.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>New() - Define a child view model list (Dependency viewModel)</summary>
    ''' <param name="ParentContainerViewModel"></param>
    ''' <remarks>Used to define a dependancy view model list that isn't dependant on the parentViewModel</remarks>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        'Define the view model with no parent 
        Me.ParentUpdateableViewModel = Nothing
        ' This list has no parent view model; only the container links it to the screen.
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Called last, so the parent references above are already assigned when it runs.
        InitialiseViewModel()
    End Sub


    ''' <summary>New() - Define a child view model list</summary>
    ''' <param name="ParentUpdateableViewModel">Who actually owns this viewModel</param>
    ''' <param name="ParentContainerViewModel">Who owns the current active view model</param>
    ''' <param name="ParentViewModel">Who triggerd the creation of this viewModelList (i.e. if called by a child of the ParentUpdateableViewModel) </param>
    ''' <remarks>Used to define a child view model list</remarks>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, _
                   ByVal ParentContainerViewModel As IContainerViewModel, _
                   Optional ParentViewModel As IUpdateableViewModel = Nothing)

        'Set the parent view models
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' With no separate trigger given, the owning view model also counts as the one that
        ' triggered this list.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Called last, so all three parent references are assigned when it runs.
        InitialiseViewModel()
    End Sub


    ''' <summary>Add() - Add a new view model from a specified model</summary>
    ''' <param name="Debtor_SelectSchoolInvoicesToRaiseModel">The supplying model to base the view model on</param>
    ''' <returns>Debtor_SelectSchoolInvoicesToRaiseViewModel</returns>
    Public Function Add(ByVal Debtor_SelectSchoolInvoicesToRaiseModel As Models.Debtor_SelectSchoolInvoicesToRaiseModel) As Debtor_SelectSchoolInvoicesToRaiseViewModel
        ' The model is assigned after construction, not passed to the constructor.
        Dim newViewModel As New Debtor_SelectSchoolInvoicesToRaiseViewModel(Me, True)
        newViewModel.ItemModel = Debtor_SelectSchoolInvoicesToRaiseModel

        'Return the viewModel
        Return newViewModel
    End Function

    ''' <summary>GetItemsAsync() - Get a list of Debtor_SelectSchoolInvoicesToRaiseViewModel</summary>
    ''' <returns>Task(Of ServerModelListReplyContext(Of Models.Debtor_SelectSchoolInvoicesToRaiseModel))</returns>
    Public Async Function GetItemsAsync(ByVal AcademicYear As System.Guid, ByVal AcademicYearTerm As System.Guid) As Task(Of ServerModelListReplyContext(Of Models.Debtor_SelectSchoolInvoicesToRaiseModel))
        'Setup the dataProxy instance
        Dim dataProxy As New DebtorProxy(UseMaster, False)

        'Get a list of records
        Dim Response = Await dataProxy.SelectSchoolInvoicesToRaiseAsync(AcademicYear, AcademicYearTerm)

        'Now Load the list
        Await LoadListAsync(Response)

        'Return the response
        Return Response
    End Function


    ''' <summary>LoadListAsync() - Load the passed response list into the active list</summary>
    ''' <param name="ServerReply"></param>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.Debtor_SelectSchoolInvoicesToRaiseModel)) As Task
        'If the update was a success
        If ServerReply.Success Then
            'Clear the list
            VmList.Clear()

            ' Items are awaited one at a time, so each finishes its data load before the next
            ' starts and the list keeps the server's order.
            For Each Result In ServerReply.ModelList
                'Add a new view model from the record
                Await Add(Result).InitialiseDataloadAsync()
            Next
            ' Raised once, after all items are loaded, rather than once per item.
            RaisePropertyChanged("vmList")
        End If

        ' Refresh the collection
        RefreshCollectionList(SetCurrentRecordEnum.SetCurrentRecord_To_First_Item)
    End Function

End Class
