#Region " Imports "

Option Explicit On
Option Infer On
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy

#End Region

''' <summary>
''' View-model list of messages, loaded by ID, by page, by school or by room, and saved back through
''' MessageProxy in one batch call.
''' </summary>
Public Class MessageViewModelCollection
  Inherits ListBaseViewModelCollection(Of MessageViewModel)

#Region " Constructors "

  ''' <summary>
  ''' Format the View Model for use, that is create a default row, as well as loading any parameters required to populate list.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
    ' This constructor leaves the parent references unset and skips InitialiseViewModel and
    ' DefineMenuToolBar, so it suits only the design-mode instance.
    MyBase.New()

  End Sub

  ''' <summary>
  ''' Format the View Model for use, that is create a default row, as well as loading any parameters required to populate list.
  ''' </summary>
  ''' <param name="ParentUpdateableViewModel">Parent Updateable ViewModel</param>
  ''' <param name="ParentContainerViewModel">Parent Container ViewModel</param>
  ''' <param name="ParentViewModel">Parent ViewModel from where this originates</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing,
                 Optional ByVal IsDependancyViewModel As Boolean = True)

    MyBase.New()

    ' Save reference to Parent Updateable ViewModel
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel

    ' Save a reference to the Parent ViewModel. If not present, then set to Parent Updateable ViewModel
    Me.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)

    ' Save reference as to whether child list is a List of Table Dependants
    Me.IsDependancyViewModel = IsDependancyViewModel

    ' Save reference to Parent Container ViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel

    ' Runs after the parent references and IsDependancyViewModel are assigned, so initialisation
    ' can read them.
    InitialiseViewModel()

    DefineMenuToolBar()

  End Sub

#End Region

#Region " Properties "

  ''' <summary>
  ''' IncrementUpdateStages
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub IncrementUpdateStages()

    ' Only if there is a Parent ViewModel
    If ParentUpdateableViewModel IsNot Nothing Then

      ' Are there any changes in the ViewModel Collection List
      If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                             x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then

        ' Yes, Increment Parent Updates
        ParentUpdateableViewModel.UpdateStages += 1

      End If

    End If

  End Sub

#End Region

#Region " Shared Properties "

  ''' <summary>
  ''' ViewModel - MessageViewModelCollection Design Mode
  ''' </summary>
  Public Shared ReadOnly Property MessageViewModelCollection_DesignMode() As MessageViewModelCollection
    Get
      ' Uses the parameterless constructor, so this design-time list has no parents, no
      ' initialisation and no toolbar.
      Dim DesignCollection As New MessageViewModelCollection()
      DesignCollection.VmList.Add(MessageViewModel.MessageViewModel_DesignMode)
      Return DesignCollection
    End Get
  End Property

#End Region

#Region " Enable Lookups "

  ''' <summary>
  ''' Does this ViewModel have any lookups to be populated
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    ' Are there secondary calls to be made here, all will be asynchronous
    Await Task.FromResult(True)

    ' Always True, so every caller that stores this sets LookupsLoaded to True.
    Return True

  End Function

#End Region

#Region "WCF Calls"

  ''' <summary>
  ''' WCF Messages call to get a single Message record.
  ''' </summary>
  ''' <remarks></remarks>
  Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

    Dim ServerReply As ServerModelReplyContext(Of MessageModel)

    Using ProxyMessage As New MessageProxy(UseMaster)

      ServerReply = Await ProxyMessage.GetMessageAsync(ID)

    End Using

    ' If Successful Get, Then Bind Data to source
    If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then

      ' WinForms Code
      VmList.Clear()

      ' The list is cleared and reloaded only when the reply succeeds and holds a model; otherwise
      ' existing rows are kept.
      Await New MessageViewModel(Me, True, ServerReply.Model).InitialiseDataloadAsync()

      ' Run this code here, if this ViewModel is not a List of Dependant children, otheriwse add to Parent MasterViewModel so it can be performed once the Parent Master ViewModel is loaded.
      If Not IsDependancyViewModel Then

        LookupsLoaded = Await LoadLookupsAsync()

      End If

      ' Do not load any pending Foreign Keys here
      ' Note: It is assumed when calling this function, you have already got the parent ID Foreign Key

      ' If List is not a list of Table Dependants, then Raise Property Changed Events to update any List Views.
      ' If it is a list of Table Dependants, then the List ViewModels and Views can only be updated once the Parent Master ViewModel has been loaded, when the AppendDependantsTo call is made from the Parent Master ViewModel. This is made possible by bbeing added to the Dependants Collection script that makes called when the ViewModel is created ( ParentMasterViewModel.Dependants.Add).
      If Not IsDependancyViewModel Then

        RefreshCollectionList(SetCurrentRecordEnum.Last)

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

      End If

    End If

    ' Return the ServerReplyContext
    Return ServerReply

  End Function

  ''' <summary>
  ''' WCF Messages call to get a list of Message records.
  ''' </summary>
  ''' <param name="Offset">Offset of Records to be Skipped</param>
  ''' <param name="Take">Number of Records to be Returned</param>
  Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
    Dim ServerReply As ServerModelListReplyContext(Of MessageModel)

    Using ProxyMessage As New MessageProxy(UseMaster)

      ServerReply = Await ProxyMessage.GetMessageListAsync(False, Offset:=Offset, Take:=Take)

      ' Offset zero clears the list; any other offset appends. Offset 0, Take 20 replaces the
      ' rows; Offset 20, Take 20 then adds the next 20 after them.
      Await LoadListAsync(ServerReply, Offset = 0)

      ' The proxy stays open while rows load here; the other load methods dispose it before
      ' loading.
      Return ServerReply.ToServerReplyContext

    End Using

  End Function

  ''' <summary>
  ''' WCF Messages to get List of Messages for a specific Zendevio.
  ''' </summary>
  ''' <param name="ZendevioID">ID for Zendevio</param>
  Public Async Function GetItemsByZendevioIDAsync(ByVal ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of MessageModel))

    Dim ServerReply As ServerModelListReplyContext(Of MessageModel)

    Using ProxyMessage As New MessageProxy(UseMaster)

      ServerReply = Await ProxyMessage.GetMessageByZendevioIDAsync(ZendevioID)

    End Using

    ' Always replaces the current rows, so results for the previous school are not kept.
    Await LoadListAsync(ServerReply, True)

    ' Run this code here, if this ViewModel is not a List of Dependant children, otheriwse add to Parent MasterViewModel so it can be performed once the Parent Master ViewModel is loaded.
    If Not IsDependancyViewModel Then

      LookupsLoaded = Await LoadLookupsAsync()

    End If

    ' Return the ServerReplyContext
    Return ServerReply

  End Function

  ''' <summary>
  ''' WCF Messages to get List of Messages for a specific Room.
  ''' </summary>
  ''' <param name="Room">ID of Room</param>
  Public Async Function GetItemsByRoomAsync(ByVal Room As Guid) As Task(Of ServerModelListReplyContext(Of MessageModel))

    Dim ServerReply As ServerModelListReplyContext(Of MessageModel)

    Using ProxyMessage As New MessageProxy(UseMaster)

      ServerReply = Await ProxyMessage.GetMessageByRoomAsync(Room)

    End Using

    ' Always replaces the current rows, so results for the previous room are not kept.
    Await LoadListAsync(ServerReply, True)

    ' Run this code here, if this ViewModel is not a List of Dependant children, otheriwse add to Parent MasterViewModel so it can be performed once the Parent Master ViewModel is loaded.
    If Not IsDependancyViewModel Then

      LookupsLoaded = Await LoadLookupsAsync()

    End If

    ' Return the ServerReplyContext
    Return ServerReply

  End Function

#End Region

#Region " List Functions "

  ''' <summary>
  ''' Poluate the Message ViewModelCollection List.
  ''' </summary>
  ''' <param name="ServerReply">ServerModelListReplyContext</param>
  ''' <param name="ClearList">Indicates whether to Clear the List before adding new rows</param>
  ''' <remarks></remarks>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of MessageModel),
                               Optional ByVal ClearList As Boolean = True) As Task

    With ServerReply

      If .Success Then

        ' WinForms Code
        If ClearList Then
          ' Clearing happens only after a successful reply, so a failed fetch leaves the earlier
          ' rows in place.
          VmList.Clear()
        End If

        For Each rowView As MessageModel In .ModelList

          Await New MessageViewModel(Me, True, rowView).InitialiseDataloadAsync()

        Next

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

      End If

      ' Runs even when the reply failed, so the current record is reset to the last existing row.
      RefreshCollectionList(SetCurrentRecordEnum.Last)

    End With

  End Function

  ''' <summary>
  ''' Load any List of Dependant Children Record(s)
  ''' </summary>
  ''' <param name="ItemList">Item List reflecting Dependant Children Row(s)</param>
  ''' <remarks></remarks>
  Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of MessageModel)) As Task

    Dim RowView As MessageModel
    Dim RowViewModel As MessageViewModel

    ' Rows are matched on the Message value, not on an ID. The first row with equal text takes the
    ' new model, and existing rows with no match stay in the list.
    For Each RowView In ItemList

      ' Now Find an Existing ViewModel List Item with ModelList Item
      RowViewModel = VmList.Where(Function(x) x.Message = RowView.Message).FirstOrDefault

      ' Check if found or not. If not make a new one.
      If RowViewModel Is Nothing Then
        RowViewModel = New MessageViewModel(Me, True, RowView)
      Else
        RowViewModel.ItemModel = RowView
      End If

      Await RowViewModel.InitialiseDataloadAsync()

      ' Linked tables are loaded only on this dependant path, not by the other load methods.
      Await RowViewModel.GetLinkedTablesAsync()

    Next

    ' Refresh
    RefreshCollectionList(SetCurrentRecordEnum.Last)

  End Function

#End Region

#Region " Updating Code "

  ''' <summary>
  ''' Message UpdateList WCF Call to add or modify an Existing row(s).
  ''' </summary>
  ''' <param name="ObjectStateAction">ObjectState Action to be performed on Database</param>
  ''' <remarks></remarks>
  Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.UpdateList) As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext

    ' Define Server Reply, whether Successfull or failed.

    Using ProxyMessage As New MessageProxy(UseMaster)

      ' Only rows needing an update for this action are sent; an empty list skips the server call
      ' altogether.
      Dim RowViewModelList As List(Of MessageModel) = (From RowViewModel In VmList
                                                 Where RowViewModel.ItemModelBase IsNot Nothing AndAlso
                                                       RowViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                                                 Select RowViewModel.ItemModel).ToList

      If RowViewModelList.Count > 0 Then
        ' All changed rows go in one call, so they succeed or fail together as one reply.
        ServerReply = Await ProxyMessage.UpdateMessageListAsync(RowViewModelList)
      End If

      ' Space after the Update of the List, performs any post user code updates.

      ' **************************
      ' * User Amendable Section *
      ' **************************
      If ServerReply.Success Then

        ' This checks WasAddedOrModifiedOrDeleted, the state after the save, not the pending state
        ' tested before it.
        For Each RowViewModel As MessageViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                                                               x.ItemModelBase.WasAddedOrModifiedOrDeleted)

          ServerReply = Await RowViewModel.AfterUpdateUserCodeAsync()

          ' Should there be any errors during any User Amendable Section activity, then the vent should be aborted or ignored.
          If Not ServerReply.Success Then

            ' Returning here skips the remaining rows, the process user code, AcceptAllChanges and
            ' the removal of deleted rows, so pending state stays as it was.
            Return ServerReply

          End If

        Next

        ' Increment Update Progress (if Parent Updateable ViewModel is assigned)
        If ParentUpdateableViewModel IsNot Nothing Then

          ' Counts once per collection update, not once per row, and only after every after-update
          ' step succeeded.
          ParentUpdateableViewModel.UpdateProgress += 1

        End If

      End If

    End Using

    ' **************************

    ' ***********************************
    ' * User Process Amendable Sections *
    ' ***********************************
    If (ObjectStateAction = ObjectStateActionEnum.UpdateListProcessUserCode OrElse
        ObjectStateAction = ObjectStateActionEnum.UpdateListWithProcessUserCode) Then

      ' This runs for every row in the list, changed or not.
      For Each RowViewModel As MessageViewModel In VmList

        ServerReply = Await RowViewModel.AfterUpdateProcessUserCodeAsync()

        ' Should there be any errors during any User Amendable Proicess Section activity, then reset the Modified Flag and return back to user.
        If Not ServerReply.Success Then

          ' Only the failing row has Modified reset; rows processed before it keep their state.
          RowViewModel.Modified = False

          ' Returning here also skips AcceptAllChanges and leaves deleted rows in the list.
          Return ServerReply

        End If

      Next

    End If

    ' Remove any deleted records from View Model List
    For Each ItemModel As MessageViewModel In (From RowViewModel In VmList
                                                            Where RowViewModel.ItemModelBase IsNot Nothing AndAlso
                                                                  RowViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

      ' Make the latest ItemModel in the List, the current ItemModel and Accept All Changes
      ItemModel.ItemModel.AcceptAllChanges()

      ' Now if the ItemModel ObjectState is Deleted, you can Remove it from the View Model List.
      ' We are leaving any removed Children in the Children List, should the User want to 
      ' Undelete the Parent and Children together
      If ItemModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then

        ' Need to Remove Model from Context and then Remove View Model from Collection List
        VmList.Remove(ItemModel)

      End If

    Next

    ' Update Actual Success
    Return ServerReply

  End Function

#End Region

End Class
