' Wraps study payment models from the server in StudyPaymentViewModel items, fetches them through
' StudyPaymentProxy by ID or by one related key, and sends changed items back in a single batch.
' The fetch methods pass the reply to LoadList, and lookups are loaded only when the collection is
' not a dependant. IncrementUpdateStages and UpdateListAsync pick items with the same filter (a
' non-null model flagged added, modified or deleted) and step the parent record card's
' UpdateStages and UpdateProgress counters.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class StudyPaymentViewModelCollection
  Inherits ListBaseViewModelCollection(Of StudyPaymentViewModel)


  ''' <summary>
  ''' Leaves every parent reference unset, so IncrementUpdateStages and UpdateListAsync skip the
  ''' parent counters; used by the design-mode instance.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' When ParentViewModel is omitted, the record card becomes the parent too. IsDependancyViewModel
  ''' defaults to True, which makes the fetch methods skip LoadLookups.
  ''' </summary>
  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As ICommonViewModel = Nothing,
                 Optional ByVal IsDependancyViewModel As Boolean = True)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub


  ''' <summary>
  ''' On success, clears vmList and builds one view model per returned model, with this collection
  ''' as parent. The selection step sits outside the success check, so it also runs on a failed
  ''' reply whenever vmList still holds items.
  ''' </summary>
  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of StudyPaymentModel))
    If ServerReply.Success = True Then
      vmList.Clear()
      For Each StudyPayment As StudyPaymentModel In ServerReply.ModelList
        Dim StudyPaymentViewModel As New StudyPaymentViewModel(Me, True) With {.ItemModelBase = StudyPayment}
      Next
      RaisePropertyChanged(NameOf(vmList))
      RaisePropertyChanged(NameOf(vmFilteredList))
    End If
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
  End Sub

  ''' <summary>
  ''' Replaces vmList with a new collection instead of clearing it. It sets ItemModel rather than
  ''' ItemModelBase, and selection runs before the change notifications, the reverse of LoadList.
  ''' </summary>
  Public Sub LoadDependantList(ItemList As List(Of StudyPaymentModel))
    vmList = New ObservableCollection(Of StudyPaymentViewModel)
    For Each StudyPayment In ItemList
      Dim StudyPaymentViewModel As New StudyPaymentViewModel(Me, True) With {.ItemModel = StudyPayment}
    Next

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
    RaisePropertyChanged(NameOf(vmList))
    RaisePropertyChanged(NameOf(vmFilteredList))
  End Sub


  ''' <summary>
  ''' Takes the item ID from the model's StudyPayment property and returns the new view model to the
  ''' caller.
  ''' </summary>
  Public Function Add(ByVal StudyPaymentModel As StudyPaymentModel) As StudyPaymentViewModel
    Dim NewStudyPayment As New StudyPaymentViewModel(Me, True) With {.ID = StudyPaymentModel.StudyPayment, .ItemModelBase = StudyPaymentModel}

    Return NewStudyPayment
  End Function


  ''' <summary>
  ''' Raising PropertyChanged with an empty name tells bindings that every property of the matching
  ''' item has changed.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' FirstOrDefault returns Nothing when the ID is not in the list, and nothing is raised.
    vmList.Where(Function(List) List.ID = ID).FirstOrDefault?.RaisePropertyChanged("")
  End Sub

  ''' <summary>
  ''' Adds exactly one stage however many items are pending, and none if nothing is pending or there
  ''' is no record card parent.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If ParentRecordCardViewModel IsNot Nothing Then
      If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

#Region " Design Mode "

  ''' <summary>
  ''' Holds a single design-time item for designer previews and has no parent links.
  ''' </summary>
  Public Shared ReadOnly Property StudyPaymentViewModelCollection_DesignMode As StudyPaymentViewModelCollection
    Get
      Dim StudyPaymentViewModelCollection As New StudyPaymentViewModelCollection
      StudyPaymentViewModelCollection.vmList.Add(StudyPaymentViewModel.StudyPaymentViewModel_DesignMode)
      Return StudyPaymentViewModelCollection
    End Get
  End Property

#End Region

#Region " Fetch "

  ''' <summary>
  ''' The list is cleared and refilled only when the reply succeeds and carries a model, so a failed
  ''' or empty fetch leaves the current items in place. The reply is returned in every case.
  ''' </summary>
  Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
    Dim StudyPaymentProxy As New StudyPaymentProxy

    Dim ServerReply = Await StudyPaymentProxy.GetStudyPaymentAsync(ID,
                                                                   False)

    If ServerReply.Success Then
      If ServerReply.Model IsNot Nothing Then
        vmList.Clear()

        Dim StudyPayment = New StudyPaymentViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}

        If Not IsDependancyViewModel Then
          LookupsLoaded = Await LoadLookups()
        End If

        SetSelected(-1, True)
        RaisePropertyChanged(NameOf(vmList))
        RaisePropertyChanged(NameOf(vmFilteredList))
      End If
    End If

    Return ServerReply
  End Function

  ''' <summary>
  ''' Lookups load when not a dependant whether or not the fetch succeeded, and the raw reply goes
  ''' back to the caller.
  ''' </summary>
  Public Async Function GetItemsByStudyMember(ByVal StudyMember As Guid) As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))
    Dim StudyPaymentProxy As New StudyPaymentProxy

    Dim ServerReply = Await StudyPaymentProxy.GetStudyPaymentByStudyMemberAsync(StudyMember,
                                                                                False)

    LoadList(ServerReply)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' Follows the same reply, lookup and return order as GetItemsByStudyMember.
  ''' </summary>
  Public Async Function GetItemsByCardSchedule(ByVal CardSchedule As Guid) As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))
    Dim StudyPaymentProxy As New StudyPaymentProxy

    Dim ServerReply = Await StudyPaymentProxy.GetStudyPaymentByCardScheduleAsync(CardSchedule,
                                                                                False)

    LoadList(ServerReply)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return ServerReply
  End Function

  Public Async Function GetItemsByCardTransaction(ByVal CardTransaction As Guid) As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))
    Dim StudyPaymentProxy As New StudyPaymentProxy

    Dim ServerReply = Await StudyPaymentProxy.GetStudyPaymentByCardTransactionAsync(CardTransaction,
                                                                                    False)

    LoadList(ServerReply)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return ServerReply
  End Function

  Public Async Function GetItemsByInvoiceTransID(ByVal InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))
    Dim StudyPaymentProxy As New StudyPaymentProxy

    Dim ServerReply = Await StudyPaymentProxy.GetStudyPaymentByInvoiceTransIDAsync(InvoiceTransID,
                                                                                   False)

    LoadList(ServerReply)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return ServerReply
  End Function

  Public Async Function GetItemsByPaymentTransaction(ByVal PaymentTransaction As Guid) As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))
    Dim StudyPaymentProxy As New StudyPaymentProxy

    Dim ServerReply = Await StudyPaymentProxy.GetStudyPaymentByPaymentTransactionAsync(PaymentTransaction,
                                                                                       False)

    LoadList(ServerReply)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' The only key here that is a string rather than a Guid; the flow is otherwise the same.
  ''' </summary>
  Public Async Function GetItemsByPaymentTransactionRef(ByVal PaymentTransactionRef As String) As Task(Of ServerModelListReplyContext(Of StudyPaymentModel))
    Dim StudyPaymentProxy As New StudyPaymentProxy

    Dim ServerReply = Await StudyPaymentProxy.GetStudyPaymentByPaymentTransactionRefAsync(PaymentTransactionRef,
                                                                                       False)

    LoadList(ServerReply)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return ServerReply
  End Function
#End Region

#Region "Update"
  ''' <summary>
  ''' Without pending items no server call is made, and the fresh ServerReplyContext is returned as
  ''' is.
  ''' </summary>
  Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    Dim ServerReply = New ServerReplyContext
    Dim StudyPaymentProxy = New StudyPaymentProxy

    ' Only the ItemModel of each pending item is sent, so unchanged items never reach the proxy.
    Dim ModifiedStudyPaymentList = vmList.Where(Function(StudyPaymentViewModel) StudyPaymentViewModel.ItemModelBase IsNot Nothing AndAlso StudyPaymentViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).
                                           Select(Function(StudyPaymentViewModel) StudyPaymentViewModel.ItemModel).
                                           ToList

    If ModifiedStudyPaymentList.Count > 0 Then
      ServerReply = Await StudyPaymentProxy.UpdateStudyPaymentListAsync(ModifiedStudyPaymentList, False)
      ' UpdateProgress goes up by one after the call returns, whatever the reply reports, matching
      ' the single stage counted by IncrementUpdateStages.
      If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
    End If
    Return ServerReply
  End Function

#End Region

#Region " Lookups "

  ''' <summary>
  ''' No lookups are needed for this type, so it reports success at once.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
