Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums


Public Class PaymentSchedule_SelectByInvoicePropertiesViewModelCollection
    Inherits ListBaseViewModelCollection(Of PaymentSchedule_SelectByInvoicePropertiesViewModel)

#Region "Constructors"
    'Parameterless constructor for object initialiser use
    Public Sub New()
    End Sub

    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        'Setting the Parent (ContainerViewmodel) to Nothing means that this is a base viewmodel in a popupWindow
        'so set this so that the refresh of changed items works
        Me.ParentUpdateableViewModel = Nothing
        ' With both parents left as Nothing, this collection acts as the root view model of a
        ' popup window.
        Me.ParentViewModel = Nothing

        'Specifically Set the IsDependancyViewModel flag to false (We DO NOT want to look for a parent object.)
        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        'Call the initialise sub to actually initialise any internal variables from here as it needs calling by multiple constuctors
        InitialiseViewModel()

        DefineMenuToolBar()
    End Sub
    'This constructor initialised a CHILD viewmodel (ONE that is separate from any parent but based upon the parent so it has a parentviewmodel set)
    '
    'OR a viewmodel which is an Independant part of another virtual- collection/page etc..
    'If there is a parentViewmodel then assign them both.
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        If ParentViewModel Is Nothing Then
            ' With no separate parent given, the updateable parent also serves as ParentViewModel.
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        'Call the initialise sub to actually initialise any internal variables from here as it needs calling by multiple constuctors
        InitialiseViewModel()

        DefineMenuToolBar()
    End Sub
#End Region


    'Method to ADD a PaymentSchedule_SelectByInvoicePropertiesModel
    Public Function Add(ByVal PaymentSchedule_SelectByInvoicePropertiesModel As PaymentSchedule_SelectByInvoicePropertiesModel) As PaymentSchedule_SelectByInvoicePropertiesViewModel

        Dim vm As New PaymentSchedule_SelectByInvoicePropertiesViewModel(Me, True) _
            With {.ItemModel = PaymentSchedule_SelectByInvoicePropertiesModel}
        Return vm

    End Function

    'A simple method that in CollectionViewModels can be overridden to create a function that 
    'MAY be called to refresh a SINGLE changes item the same as the initialise and load Wueries does for the entire collection

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        'Not called by this collection as it relies on forreign keys that aren't available to the recipient
    End Sub

    'A GetItemsASYNC sub is ONLY present in COLLECTION viewmodels (NOT object/item viewmodels!)
    'These get all objects of a specific type.
    'IT IS ONLY CALLED FROM INITIALISE VIRTUAL LIST or in loadnextlist on Paged viewmodels
    Public Async Function GetItemsAsync(ByVal InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of PaymentSchedule_SelectByInvoicePropertiesModel))

        Dim ServerReply As ServerModelListReplyContext(Of PaymentSchedule_SelectByInvoicePropertiesModel) = Await New PaymentScheduleProxy(Me.UseMaster, False).SelectByInvoicePropertiesAsync(InvoiceTransID)
        ' The list is loaded before the reply is returned, so callers get a filled collection and
        ' can still check Success on the reply.
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    'A LoadListAsync Sub is also ONLY present in COLLECTION viewmodels.
    'IT IS ONLY CALLED from GetItemsAsync 
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of PaymentSchedule_SelectByInvoicePropertiesModel)) As Task
        'Clear it as this if intitialising
        If ServerReply.Success Then
            ' The list is cleared only after a successful reply, so a failed fetch keeps the
            ' previous schedule instead of emptying it.
            Me.VmList.Clear()

            'Add list received to thiscollection
            For Each PaymentSchedule_SelectByInvoicePropertiesModel In ServerReply.ModelList
                Dim vm As New PaymentSchedule_SelectByInvoicePropertiesViewModel(Me, True) _
                            With {.ItemModel = PaymentSchedule_SelectByInvoicePropertiesModel}
                ' Each item's data load is awaited before the next wrapper is built, so items load
                ' one after another rather than in parallel.
                Await vm.InitialiseDataloadAsync
            Next

            ' Change notification is raised once, after every item has loaded, not once per item.
            RaisePropertyChanged("vmList")

        End If

        ' This runs whether or not the reply succeeded, so on failure the view is refreshed over
        ' the entries already held, with the first record selected.
        RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)

    End Function

End Class
