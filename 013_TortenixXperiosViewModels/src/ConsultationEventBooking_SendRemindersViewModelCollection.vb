Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.LocalUser
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


''' <summary>
''' This is the list of bookings due a reminder, each wrapped in an item view model.
''' </summary>
Public Class ConsultationEventBooking_SendRemindersViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventBooking_SendRemindersViewModel)

#Region " Constructors "

    ''' <summary>
    ''' When instantiating a collection for appearance on a View without a Parent that can collect it
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The constructor when a control appears in a dependant UserControl to track the Parent object represented in the other UserControl
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ' This view only has a container, so both parent references are cleared and the
        ' collection is marked as not being a dependency.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' The parent and container references are set before initialisation, so
        ' InitialiseViewModel and DefineMenuToolBar can use them.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' The constructor when working as a dependant child object of a Parent object.
    ''' </summary>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
               ByVal ParentContainerViewModel As IContainerViewModel,
               Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' If no separate parent is given, the updateable parent also serves as
        ' ParentViewModel, so ParentViewModel is never left Nothing here.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        ' The same order applies here: all parent references are assigned before
        ' initialisation.
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region

#Region " Methods "

    Public Function Add(
               ByVal ConsultationEventBooking_SendRemindersModel As Models.ConsultationEventBooking_SendRemindersModel) As ConsultationEventBooking_SendRemindersViewModel
        'Add a ViewMode based upon a model stamped into the viewModel
        Return New ConsultationEventBooking_SendRemindersViewModel(Me, True) With {.ItemModel = ConsultationEventBooking_SendRemindersModel}
    End Function


    ''' <summary>
    '''     Creates a TpEvent List View model. Retrieves all data live from the database.
    ''' </summary>
    ''' <remarks>Populates live and then can be used as cached data that is kept in sych with the database</remarks>
    Public Async Function GetItemsAsync _
        () _
        As Task(Of ServerModelListReplyContext(Of ConsultationEventBooking_SendRemindersModel))
        Dim TpEventDal As ConsultationEventBookingProxy
        Dim ServerReply As ServerModelListReplyContext(Of ConsultationEventBooking_SendRemindersModel)

        ' Initialise the collection DAL and retrieve the model collection from the database.
        TpEventDal = New ConsultationEventBookingProxy(UseMaster, False)
        ' The reply is returned to the caller whatever its Success flag, so callers must check
        ' Success themselves before using ModelList.
        ServerReply = Await TpEventDal.SendRemindersAsync()

        ' Load the model list into the view model list as view models
        Await LoadListAsync(ServerReply)

        ' Return the serverreply
        Return ServerReply

    End Function

    ''' <summary>
    '''     Load the model list into the view model list as view models.
    ''' </summary>
    Private Async Function LoadListAsync _
        (ByVal ServerReply As ServerModelListReplyContext(Of ConsultationEventBooking_SendRemindersModel)) _
        As Task

        Dim vmItem As ConsultationEventBooking_SendRemindersViewModel


        ' When the reply fails, VmList is not cleared, so the previously loaded items stay in
        ' place, and RefreshCollectionList below still runs over them.
        If ServerReply.Success Then

            ' Load the model list into the view model list as view models.
            ' First clear the list if all items are to be displayed.
            VmList.Clear()

            ' Iterate throught the server model objects to add them to the corresponding client views models.
            For Each ConsultationEventBooking_SendRemindersModel As ConsultationEventBooking_SendRemindersModel _
                    In ServerReply.ModelList

                ' Create a client view model and load the corresponding server model into it.
                vmItem = New ConsultationEventBooking_SendRemindersViewModel(Me, True) _
                     With {.ItemModel = ConsultationEventBooking_SendRemindersModel}

                ' Call InitialiseDataloadAsync() so that if the view model has validation on its properties, the updated values are validated.
                Await vmItem.InitialiseDataloadAsync()

            Next

            ' The change is raised once, after every item has been loaded and initialised,
            ' rather than once per item.
            RaisePropertyChanged("vmList")

        End If

        ' Check the validity of all the items in the list.
        RefreshCollectionList(SetCurrentRecordEnum.No)

    End Function

#End Region


End Class
