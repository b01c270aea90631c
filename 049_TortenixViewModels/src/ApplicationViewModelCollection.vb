' Holds the application records shown under a parent record card and fills them from the server
' through ApplicationProxy. Items arrive either as one item with optional dependant lines, or as
' lists filtered by card schedule, interest source, card transaction, invoice or payment
' transaction. Each fetch rebuilds the items, raises change notifications for vmList and
' vmFilteredList and calls SetSelected. Lookup lists for selections are read from the parent view
' model when the collection is a dependant; otherwise LoadLookups fetches them once into private
' fields. Saving sends only added, modified or deleted items and reports progress to the parent
' record card, paired with IncrementUpdateStages.
Imports Zendevio.Models
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels


''' <summary>
''' Members used here but not declared here, such as vmList, SetSelected, LookupsLoaded and
''' IsDependancyViewModel, come from ListBaseViewModelCollection.
''' </summary>
Public Class ApplicationViewModelCollection
  Inherits ListBaseViewModelCollection(Of ApplicationViewModel)

  ''' <summary>
  ''' Assigns no parents, which lets the design-mode property build a collection that stands on its
  ''' own.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' When ParentViewModel is omitted, the record card itself becomes the parent that lookups are
  ''' read from. Because IsDependancyViewModel defaults to True, a collection built this way reads
  ''' its lookup lists from that parent instead of fetching them.
  ''' </summary>
  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    ' Every LK getter and each fetch method branches on this flag, so it must be set before any of
    ' them is used.
    MyBase.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

#Region "Dependant Properties"

  ''' <summary>
  ''' Rebuilds the items from a list reply. On a failed reply nothing is cleared: a failed reply
  ''' over three existing items leaves all three in place and still calls SetSelected.
  ''' </summary>
  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ApplicationModel))
    If ServerReply.Success Then
      'Clear list of old data
      vmList.Clear()

      ' Each server model gets its own ApplicationViewModel owned by this collection, with the
      ' model passed in through ItemModelBase.
      For Each ApplicationModel In ServerReply.ModelList
        Dim ApplicationViewModel = New ApplicationViewModel(Me, True) With {.ItemModelBase = ApplicationModel}
      Next

      ' Notifications come only after the rebuild, so listeners see the finished list rather than
      ' each step.
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    'Set the first record as the current selected record.
    If vmList.Count > 0 Then
      SetSelected()
    End If
  End Sub

  'Added ByVal argument to load the item model list. For a SQL Debug session when SITE ID is known.
  Public Sub LoadDependantList(ByVal ItemList As List(Of ApplicationModel))
    ' A new ObservableCollection replaces the old instance rather than clearing it. Bindings held
    ' on the old instance only move to the new one through the vmList notification at the end.
    vmList = New Collections.ObjectModel.ObservableCollection(Of ApplicationViewModel)

    For Each ApplicationModel In ItemList
      ' Unlike LoadList and Add, this assigns ItemModel rather than ItemModelBase.
      Dim ApplicationViewModel = New ApplicationViewModel(Me, True) With {.ItemModel = ApplicationModel}
    Next

    'Set the first record as the current selected record.
    If vmList.Count > 0 Then
      ' Here selection happens before the change notifications, the reverse of the order in
      ' LoadList.
      SetSelected()
    End If

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")
  End Sub


  ''' <summary>
  ''' Adds a new item view model (ItemViewModel) to the view model collection and places the presented model (DataModel) into the view model.
  ''' </summary>
  ''' <param name="ApplicationModel"></param>
  ''' <returns></returns>
  Overloads Function Add(ByVal ApplicationModel As ApplicationModel) As ApplicationViewModel
    ' Builds one view model for the given model and returns it to the caller.
    Dim ApplicationViewModel As New ApplicationViewModel(Me, True)

    ' ID is copied from ApplicationID before the model is attached. RefreshModifiedItem looks
    ' items up by this value, so an item added here can be found after it is saved.
    ApplicationViewModel.ID = ApplicationModel.ApplicationID
    ApplicationViewModel.ItemModelBase = ApplicationModel

    Return ApplicationViewModel
  End Function

  ''' <summary>
  ''' Takes the ID of a saved item, picks the first view model whose ID equals it, and raises a
  ''' change notification on that view model so bound views re-read it.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
    'Get the view model of ApplicationModel that has been updated.
    Dim ApplicationViewModel As ApplicationViewModel = (From x In vmList Where x.ID = ID).FirstOrDefault

    ApplicationViewModel.RaisePropertyChanged("") 'IsModified flag has been reset when setting the ApplicationViewModel.ItemNoUpdates = ApplicationModel
  End Sub

  Public Sub IncrementUpdateStages()
    ' With no parent record card there is no stage counter to bump.
    If IsNothing(ParentRecordCardViewModel) Then Exit Sub

    'If any addorupdateorDelete within the collection then add 1 to the updatestage
    If (From x In vmList Where Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
      ParentRecordCardViewModel.UpdateStages += 1
    End If
  End Sub

#End Region

#Region "LK Properties"

  ''' <summary>
  ''' Backing field that is used only when the collection is not a dependant and is filled by
  ''' LoadLookups. The same field, getter and Available pattern repeats for each lookup below.
  ''' </summary>
  Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
  ''' <summary>
  ''' In dependant mode the list is fetched from ParentViewModel under the name passed to GetValue.
  ''' That name has to match what the parent provides, and the local field is ignored.
  ''' </summary>
  Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("InterestSourceLK")
      Else
        Return m_InterestSourceLK
      End If
    End Get
    Set(value As List(Of LKInterestSourceViewModel))
      m_InterestSourceLK = value
    End Set
  End Property
  ''' <summary>
  ''' Returns a new list of the non-archived entries on every read. In stand-alone mode it filters
  ''' InterestSourceLK, which stays Nothing until LoadLookups has set it, so read it only after
  ''' lookups are loaded.
  ''' </summary>
  Public ReadOnly Property AvailableInterestSourceLK As List(Of LKInterestSourceViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("AvailableInterestSourceLK")
      Else
        Return (From x In InterestSourceLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

  ''' <summary>
  ''' VAT code lookup, switching between parent and local field exactly as the interest source pair
  ''' does.
  ''' </summary>
  Private m_VATCodeLK As List(Of LKVATCodeViewModel)
  Public Property VATCodeLK As List(Of LKVATCodeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
      Else
        Return m_VATCodeLK
      End If
    End Get
    Set(value As List(Of LKVATCodeViewModel))
      m_VATCodeLK = value
    End Set
  End Property
  ''' <summary>
  ''' With five VAT codes of which two have Archive = True, the stand-alone branch returns a new
  ''' list of the other three.
  ''' </summary>
  Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
      Else
        Return (From x In VATCodeLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

  Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
  Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
      Else
        Return m_TortenixFormLK
      End If
    End Get
    Set(value As List(Of LKTortenixFormViewModel))
      m_TortenixFormLK = value
    End Set
  End Property
  ''' <summary>
  ''' In dependant mode the parent does its own archive filtering; only the stand-alone branch
  ''' filters here.
  ''' </summary>
  Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
      Else
        Return (From x In TortenixFormLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

  Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
  Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK")
      Else
        Return m_ServiceTypeLK
      End If
    End Get
    Set(value As List(Of LKServiceTypeViewModel))
      m_ServiceTypeLK = value
    End Set
  End Property
  ''' <summary>
  ''' Each read builds a fresh list, so changes to the returned list do not reach ServiceTypeLK.
  ''' </summary>
  Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
      Else
        Return (From x In ServiceTypeLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

  Private m_BursaryLK As List(Of LKBursaryViewModel)
  Public Property BursaryLK As List(Of LKBursaryViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
      Else
        Return m_BursaryLK
      End If
    End Get
    Set(value As List(Of LKBursaryViewModel))
      m_BursaryLK = value
    End Set
  End Property
  ''' <summary>
  ''' The dependant branch reads the parent's AvailableBursaryLK directly rather than filtering the
  ''' parent's BursaryLK.
  ''' </summary>
  Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
      Else
        Return (From x In BursaryLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

  Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
  Public Property ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))("ExamBoardCentreLK")
      Else
        Return m_ExamBoardCentreLK
      End If
    End Get
    Set(value As List(Of LKExamBoardCentreViewModel))
      m_ExamBoardCentreLK = value
    End Set
  End Property
  Public ReadOnly Property AvailableExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardCentreViewModel))("AvailableExamBoardCentreLK")
      Else
        Return (From x In ExamBoardCentreLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

  ''' <summary>
  ''' Grade lookup, filled by LoadLookups in the same way as the others.
  ''' </summary>
  Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
  Public Property ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("ExamBoardGradeLK")
      Else
        Return m_ExamBoardGradeLK
      End If
    End Get
    Set(value As List(Of LKExamBoardGradeViewModel))
      m_ExamBoardGradeLK = value
    End Set
  End Property
  Public ReadOnly Property AvailableExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKExamBoardGradeViewModel))("AvailableExamBoardGradeLK")
      Else
        Return (From x In ExamBoardGradeLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

  Private m_SubjectLK As List(Of LKSubjectViewModel)
  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
      Else
        Return m_SubjectLK
      End If
    End Get
    Set(value As List(Of LKSubjectViewModel))
      m_SubjectLK = value
    End Set
  End Property
  ''' <summary>
  ''' Subject entries with Archive = True are left out only in the stand-alone branch.
  ''' </summary>
  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
      Else
        Return (From x In SubjectLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

#End Region

#Region "Design Mode Access Properties"

  ''' <summary>
  ''' Builds a fresh collection on every read and seeds it with the single design-mode application,
  ''' giving a one-row list without any server call.
  ''' </summary>
  Public Shared ReadOnly Property ApplicationViewModelCollection_DesignMode As ApplicationViewModelCollection
    Get
      Dim ApplicationViewModelCollection As New ApplicationViewModelCollection
      ApplicationViewModelCollection.vmList.Add(ApplicationViewModel.ApplicationViewModel_DesignMode)
      Return ApplicationViewModelCollection
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Gets from the database server a specific item whose unique identifier (ID) was specified in the search parameters.
  ''' </summary>
  ''' <param name = "ID" ></param>
  ''' <returns></returns>
  Public Overloads Async Function GetItem(ByVal ID As Guid, ByVal ApplicationDependantsFlag As ApplicationDependantEnum) As Task(Of ServerReplyContext)
    ' A failed reply is returned unchanged, and the current list and selection are left as they
    ' were.
    Dim ApplicationProxy As New ApplicationProxy
    Dim Reply As ServerModelReplyContext(Of ApplicationModel) = Await ApplicationProxy.GetApplicationAsync(ID, ApplicationDependantsFlag)
    'If no items are found on the server then exit with a fail.
    If Not Reply.Success Then Return Reply

    ' A successful reply that carries no model also leaves the list untouched and just returns the
    ' reply.
    If Not IsNothing(Reply.Model) Then
      'Clear list of old data
      vmList.Clear()

      ' The With block keeps the new view model in scope only long enough to load its dependants.
      With New ApplicationViewModel(Me, True) With {.ItemModelBase = Reply.Model}
        ' This is a bitwise And of the requested mask with the ApplicationLines bit. Any non-zero
        ' result counts as True, so lines load only when that bit was requested, whatever other
        ' bits are set.
        If ApplicationDependantsFlag And ApplicationDependantEnum.ApplicationLines Then
          ' The lines arrive already attached to Reply.Model, so no second server call is needed.
          .ApplicationLineViewModelCollection.LoadDependantList(Reply.Model.ApplicationLineModels)
        End If
      End With

      If Not IsDependancyViewModel Then
        ' LoadLookups returns True on every path, so after this assignment LookupsLoaded is always
        ' True.
        LookupsLoaded = Await LoadLookups()
      End If

      ' Unlike LoadList, selection here is not guarded by a count check.
      SetSelected()
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    'Return the reply
    Return Reply
  End Function

  ''' <summary>
  ''' Get all transactions from the server that have a schedule ID, then update them.
  ''' </summary>
  ''' <returns></returns>
  Public Overloads Async Function GetItemsByCardSchedule(ByVal CardSchedule As Guid, ByVal IncludeApplicationDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    ' Each GetItemsBy method follows three steps. It fetches a list with the dependants mask,
    ' rebuilds the items through LoadList, and then loads lookups unless the collection is a
    ' dependant. The reply is returned even on failure so the caller can check Success.
    Dim ApplicationProxy As New ApplicationProxy
    Dim Reply As ServerModelListReplyContext(Of ApplicationModel) = Await ApplicationProxy.GetApplicationByCardScheduleAsync(CardSchedule, IncludeApplicationDependantsMask)

    ' LoadList ignores a failed reply, so the previous items remain visible.
    LoadList(Reply)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return Reply
  End Function

  ''' <summary>
  ''' Get all Applications from the server that have an interest source ID, then update them.
  ''' </summary>
  ''' <returns></returns>
  Public Overloads Async Function GetItemsByInterestSource(ByVal InterestSource As Guid, ByVal IncludeApplicationDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    Dim ApplicationProxy As New ApplicationProxy
    Dim Reply As ServerModelListReplyContext(Of ApplicationModel) = Await ApplicationProxy.GetApplicationByInterestSourceAsync(InterestSource, IncludeApplicationDependantsMask)

    ' The interest source ID only filters the server query; the local InterestSourceLK lookup is
    ' not consulted here.
    LoadList(Reply)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return Reply
  End Function

  ''' <summary>
  ''' Get all transactions from the server that have a card (paysource) and is associated to the selected schedule ID and then update them.
  ''' </summary>
  ''' <returns></returns>
  Public Overloads Async Function GetItemsByCardTransaction(ByVal CardTransaction As Guid, ByVal IncludeApplicationDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    Dim ApplicationProxy As New ApplicationProxy
    Dim Reply As ServerModelListReplyContext(Of ApplicationModel) = Await ApplicationProxy.GetApplicationByCardTransactionAsync(CardTransaction, IncludeApplicationDependantsMask)

    LoadList(Reply)
    ' A dependant skips this because its lookups are read from the parent.
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return Reply
  End Function

  ''' <summary>
  ''' Get all Applications from the server that have an Invoice ID, then update them.
  ''' </summary>
  ''' <returns></returns>
  Public Overloads Async Function GetItemsByInvoiceTransID(ByVal InvoiceTransID As Guid, ByVal IncludeApplicationDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    Dim ApplicationProxy As New ApplicationProxy
    Dim Reply As ServerModelListReplyContext(Of ApplicationModel) = Await ApplicationProxy.GetApplicationByInvoiceTransIDAsync(InvoiceTransID, IncludeApplicationDependantsMask)

    ' The invoice ID goes to the server unchanged; nothing here checks that it matches the items
    ' returned.
    LoadList(Reply)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return Reply
  End Function

  ''' <summary>
  ''' Get all Applications from the server that have a payment transaction ID, then update them.
  ''' </summary>
  ''' <returns></returns>
  Public Overloads Async Function GetItemsByPaymentTransaction(ByVal PaymentTransaction As Guid, ByVal IncludeApplicationDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationModel))
    Dim ApplicationProxy As New ApplicationProxy
    Dim Reply As ServerModelListReplyContext(Of ApplicationModel) = Await ApplicationProxy.GetApplicationByPaymentTransactionAsync(PaymentTransaction, IncludeApplicationDependantsMask)

    ' Lookups are requested after the list is rebuilt, so items can appear before their lookup
    ' lists are loaded.
    LoadList(Reply)
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return Reply
  End Function

  Public Overloads Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    ' When nothing is flagged, this default reply is returned without any server call.
    Dim ServerReply As New ServerReplyContext
    Dim ApplicationProxy As New ApplicationProxy

    ' Only items whose ItemModelBase is flagged as added, modified or deleted are sent, and their
    ' ItemModel is what goes to the server. Rows with no model are skipped.
    Dim ItemList As List(Of ApplicationModel) = (From x In vmList Where Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(ApplicationViewModel) ApplicationViewModel.ItemModel).ToList
    If ItemList.Count > 0 Then
      ServerReply = Await ApplicationProxy.UpdateApplicationListAsync(ItemList)

      'increment the number of updates on the parent model, so that it also gets updated.
      If Not ParentRecordCardViewModel Is Nothing Then
        ' UpdateProgress rises by one per collection save, not per item, and is raised whatever
        ' the server reply says.
        ParentRecordCardViewModel.UpdateProgress += 1 'Each member of the collection is equal to 1.
      End If
    End If

    Return ServerReply
  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' Setting the flag before the first Await means a second call made while these fetches are
    ' still running returns True at once instead of starting them again.
    If LookupsLoaded Then Return True 'Lookup list can be reloaded by reselecting the Lookups radio button in the View.
    LookupsLoaded = True

    ' A dependant marks its lookups as loaded without fetching anything, since its getters read
    ' from the parent.
    If IsDependancyViewModel Then
      'Do Nothing
    Else
      'InterestSource
      Dim InterestSourceProxy As New InterestSourceProxy
      ' The eight lookups are fetched one after another, each Await finishing before the next
      ' fetch starts.
      Dim OperationResult = Await InterestSourceProxy.InterestSourceLookupAsync()
      If OperationResult.Success Then
        Dim MyList As New List(Of LKInterestSourceViewModel)
        For Each LKInterestSourceModel In OperationResult.ModelList
          Dim LKInterestSourceViewModel As New LKInterestSourceViewModel With {.LKInterestSourceModel = LKInterestSourceModel}
          MyList.Add(LKInterestSourceViewModel)
        Next
        InterestSourceLK = MyList
      Else
        ' A failed fetch leaves an empty list rather than Nothing, so the Available filter still
        ' has a list to run over.
        InterestSourceLK = New List(Of LKInterestSourceViewModel)
      End If
      ' The Available list and the display name that depends on it are refreshed once the new list
      ' is in place.
      RaisePropertyChanged("AvailableInterestSourceLK")
      RaisePropertyChanged("InterestSource_DisplayName")
      RaisePropertyChanged("InterestSource_DisplayName")

      'VATCode
      Dim VATCodeProxy As New VATCodeProxy
      Dim OperationResult1 = Await VATCodeProxy.VATCodeLookupAsync()
      If OperationResult1.Success Then
        Dim MyList As New List(Of LKVATCodeViewModel)
        For Each LKVATCodeModel In OperationResult1.ModelList
          Dim LKVATCodeViewModel As New LKVATCodeViewModel With {.LKVATCodeModel = LKVATCodeModel}
          MyList.Add(LKVATCodeViewModel)
        Next
        ' The setter only stores the list; the notifications below are what tell the view it
        ' changed.
        VATCodeLK = MyList
      Else
        VATCodeLK = New List(Of LKVATCodeViewModel)
      End If
      RaisePropertyChanged("AvailableVATCodeLK")
      RaisePropertyChanged("VATCode_DisplayName")
      RaisePropertyChanged("VATCode_DisplayName")

      'TortenixForm
      Dim TortenixFormProxy As New TortenixFormProxy
      Dim OperationResult2 = Await TortenixFormProxy.TortenixFormLookupAsync()
      If OperationResult2.Success Then
        Dim MyList As New List(Of LKTortenixFormViewModel)
        For Each LKTortenixFormModel In OperationResult2.ModelList
          Dim LKTortenixFormViewModel As New LKTortenixFormViewModel With {.LKTortenixFormModel = LKTortenixFormModel}
          MyList.Add(LKTortenixFormViewModel)
        Next
        TortenixFormLK = MyList
      Else
        TortenixFormLK = New List(Of LKTortenixFormViewModel)
      End If
      RaisePropertyChanged("AvailableTortenixFormLK")
      RaisePropertyChanged("TortenixForm_DisplayName")
      ' Both the TortenixForm and AdditionalInformationForm display names are refreshed from this
      ' one lookup.
      RaisePropertyChanged("AdditionalInformationForm_DisplayName")

      'ServiceType
      Dim ServiceTypeProxy As New ServiceTypeProxy
      Dim OperationResult3 = Await ServiceTypeProxy.ServiceTypeLookupAsync()
      If OperationResult3.Success Then
        Dim MyList As New List(Of LKServiceTypeViewModel)
        For Each LKServiceTypeModel In OperationResult3.ModelList
          Dim LKServiceTypeViewModel As New LKServiceTypeViewModel With {.LKServiceTypeModel = LKServiceTypeModel}
          MyList.Add(LKServiceTypeViewModel)
        Next
        ' Replacing the whole list means an earlier read of AvailableServiceTypeLK keeps the old
        ' entries until it is read again.
        ServiceTypeLK = MyList
      Else
        ServiceTypeLK = New List(Of LKServiceTypeViewModel)
      End If
      RaisePropertyChanged("AvailableServiceTypeLK")
      RaisePropertyChanged("ServiceType_DisplayName")
      RaisePropertyChanged("ServiceType_DisplayName")

      'Bursary
      Dim BursaryProxy As New BursaryProxy
      Dim OperationResult4 = Await BursaryProxy.BursaryLookupAsync()
      If OperationResult4.Success Then
        Dim MyList As New List(Of LKBursaryViewModel)
        For Each LKBursaryModel In OperationResult4.ModelList
          Dim LKBursaryViewModel As New LKBursaryViewModel With {.LKBursaryModel = LKBursaryModel}
          MyList.Add(LKBursaryViewModel)
        Next
        BursaryLK = MyList
      Else
        BursaryLK = New List(Of LKBursaryViewModel)
      End If
      RaisePropertyChanged("AvailableBursaryLK")
      RaisePropertyChanged("Bursary_DisplayName")
      ' The Bursary and Bursary1 display names both depend on this list.
      RaisePropertyChanged("Bursary1_DisplayName")

      'ExamBoardCentre
      Dim ExamBoardCentreProxy As New ExamBoardCentreProxy
      Dim OperationResult5 = Await ExamBoardCentreProxy.ExamBoardCentreLookupAsync()
      If OperationResult5.Success Then
        Dim MyList As New List(Of LKExamBoardCentreViewModel)
        For Each LKExamBoardCentreModel In OperationResult5.ModelList
          Dim LKExamBoardCentreViewModel As New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = LKExamBoardCentreModel}
          MyList.Add(LKExamBoardCentreViewModel)
        Next
        ExamBoardCentreLK = MyList
      Else
        ExamBoardCentreLK = New List(Of LKExamBoardCentreViewModel)
      End If
      RaisePropertyChanged("AvailableExamBoardCentreLK")
      RaisePropertyChanged("ExamBoardCentre_DisplayName")
      ' ExamBoardCentre and ExamCentre display names are both refreshed from this lookup.
      RaisePropertyChanged("ExamCentre_DisplayName")

      'ExamBoardGrade
      Dim ExamBoardGradeProxy As New ExamBoardGradeProxy
      Dim OperationResult6 = Await ExamBoardGradeProxy.ExamBoardGradeLookupAsync()
      If OperationResult6.Success Then
        Dim MyList As New List(Of LKExamBoardGradeViewModel)
        For Each LKExamBoardGradeModel In OperationResult6.ModelList
          Dim LKExamBoardGradeViewModel As New LKExamBoardGradeViewModel With {.LKExamBoardGradeModel = LKExamBoardGradeModel}
          MyList.Add(LKExamBoardGradeViewModel)
        Next
        ' A successful reply with no models gives an empty list, just as a failed one does.
        ExamBoardGradeLK = MyList
      Else
        ExamBoardGradeLK = New List(Of LKExamBoardGradeViewModel)
      End If
      RaisePropertyChanged("AvailableExamBoardGradeLK")
      RaisePropertyChanged("ExamBoardGrade_DisplayName")
      RaisePropertyChanged("ExamBoardGrade_DisplayName")

      'Subject
      Dim SubjectProxy As New SubjectProxy
      Dim OperationResult7 = Await SubjectProxy.SubjectLookupAsync()
      If OperationResult7.Success Then
        Dim MyList As New List(Of LKSubjectViewModel)
        For Each LKSubjectModel In OperationResult7.ModelList
          Dim LKSubjectViewModel As New LKSubjectViewModel With {.LKSubjectModel = LKSubjectModel}
          MyList.Add(LKSubjectViewModel)
        Next
        ' Subject is the last lookup, so its list is set only after every earlier fetch has
        ' finished.
        SubjectLK = MyList
      Else
        SubjectLK = New List(Of LKSubjectViewModel)
      End If
      RaisePropertyChanged("AvailableSubjectLK")
      RaisePropertyChanged("Subject_DisplayName")
      RaisePropertyChanged("Subject_DisplayName")

    End If

    ' Returns True in every case, including for a dependant that fetched nothing.
    Return True
  End Function

End Class
