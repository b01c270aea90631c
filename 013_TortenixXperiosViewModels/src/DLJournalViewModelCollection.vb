' Keeps a list of journal view models, fills it from DLJournalProxy and sends pending changes back
' through the same proxy. Two loading styles exist: lookup loaders wrap lightweight
' LKDLJournalModel entries, and item loaders wrap full DLJournalModel instances. Every loader
' follows the same path: call the proxy, check Success, build a DLJournalViewModel for each
' returned model with this collection as its first argument, then await InitialiseDataloadAsync.
' No line here adds to VmList directly, yet the TransID checks and the change notifications read
' VmList after construction. The ClearList flag decides whether a load replaces or extends the
' current items.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' VmList, UseMaster, RootViewModel, IsDependancyViewModel, LookupsLoaded, RefreshCollectionList
''' and SetCurrentListItemAsync come from ContactLedgerViewModelCollection, so their behaviour is
''' set there and not in this class.
''' </summary>
Public Class DLJournalViewModelCollection
  Inherits ContactLedgerViewModelCollection


#Region " Constructor "

  ''' <summary>
  ''' All three arguments go straight to the base. IsDependancyViewModel defaults to True, so unless
  ''' False is passed, the item loaders below never call LoadLookupsAsync.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel,
                 ParentViewModel As IUpdateableViewModel,
                 Optional IsDependancyViewModel As Boolean = True)

    MyBase.New(RootViewModel,
               ParentViewModel,
               IsDependancyViewModel)
  End Sub

#End Region

#Region " Localisation "

  ''' <summary>
  ''' Each _ColLabel property finds its caption in two steps. UserGetLabelDsc fills DbValue by
  ''' reference and returns True when a user-specific label exists. Otherwise the language string
  ''' for the same key is used, with the English default as the fallback argument. For example,
  ''' "AcademicYear" yields the stored label if one exists, else the localised text, else "Academic
  ''' Year".
  ''' </summary>
  Public ReadOnly Property AcademicYear_ColLabel As String
    Get
      ' DbValue is returned only when UserGetLabelDsc returns True, so its empty starting value is
      ' never used as a caption by this code.
      Dim DbValue As String = ""
      If UserGetLabelDsc("AcademicYear", DbValue) Then
        Return DbValue
      Else
        Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      End If
    End Get
  End Property
  Public ReadOnly Property AcademicYearTerm_ColLabel As String
    Get
      Dim DbValue As String = ""
      If UserGetLabelDsc("AcademicYearTerm", DbValue) Then
        Return DbValue
      Else
        Return XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
      End If
    End Get
  End Property
  Public ReadOnly Property Debtor_ColLabel As String
    Get
      Dim DbValue As String = ""
      If UserGetLabelDsc("Debtor", DbValue) Then
        Return DbValue
      Else
        Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_ColLabel As String
    Get
      Dim DbValue As String = ""
      If UserGetLabelDsc("InvoiceTransID", DbValue) Then
        Return DbValue
      Else
        Return XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
      End If
    End Get
  End Property
  Public ReadOnly Property Narrative_ColLabel As String
    Get
      Dim DbValue As String = ""
      If UserGetLabelDsc("Narrative", DbValue) Then
        Return DbValue
      Else
        Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
      End If
    End Get
  End Property
  Public ReadOnly Property TransID_ColLabel As String
    Get
      Dim DbValue As String = ""
      If UserGetLabelDsc("TransID", DbValue) Then
        Return DbValue
      Else
        Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
      End If
    End Get
  End Property

#End Region

#Region " Item Lifetime "

  ''' <summary>
  ''' Raises RootViewModel.UpdateStages by exactly one when at least one item's model is added,
  ''' modified or deleted, however many such items there are. For example, three modified rows still
  ''' add 1, and a list with no changes adds 0. Items whose ItemModelBase is Nothing are ignored.
  ''' Nothing happens without a root.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If RootViewModel IsNot Nothing AndAlso VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
      RootViewModel.UpdateStages += 1
    End If
  End Sub

  ''' <summary>
  ''' The pending journal models go to the server in one proxy call, which accepts their changes
  ''' once the server succeeds.
  ''' </summary>
  Public Overrides Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AddAndUpdateChanges) As Task(Of ServerReplyContext)
    ' IsUpdateRequired filters items against ObjectStateAction, which defaults to
    ' AddAndUpdateChanges. The selected models are cast to DLJournalModel. If nothing qualifies,
    ' the empty list is still sent.
    Dim ModelList As New List(Of DLJournalModel)(From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select CType(x.ItemModelBase, DLJournalModel))
    Dim UpdateReply As ServerReplyContext = Await New DLJournalProxy(UseMaster, False).UpdateDLJournalModelListAsync(ModelList)
    ' Runs after the server call returns, whatever the reply's Success. It reads the item states
    ' as they stand at that point.
    IncrementUpdateStages()
    Return UpdateReply
  End Function

#End Region

#Region " Lookup Lists "

  ''' <summary>
  ''' Fetches one lookup entry by ID and builds a view model from the LKDLJournalModel with no full
  ''' model. It initialises that view model and then makes it the current item. The list is not
  ''' cleared first. On failure, no view model is built and the reply carries only the error.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of DLJournalViewModel))

    Dim Reply As New ServerObjectReplyContext(Of DLJournalViewModel)

    Using CoreProxy As New Tortenix.Xperios.DataProxy.DLJournalProxy(UseMaster, False)

      Dim LKDLJournalModelReply As ServerLKModelReplyContext(Of LKDLJournalModel) = Await CoreProxy.DLJournalLookupItemAsync(ID)

      If Not LKDLJournalModelReply.Success Then
        ' The proxy's error context is copied with an empty message string.
        Reply.SetError(LKDLJournalModelReply.ErrorContext, "")
        Return Reply
      End If

      Dim LKDLJournalModel As LKDLJournalModel = LKDLJournalModelReply.Model
      Dim LKDLJournalViewModel As New LKDLJournalViewModel With {.LKDLJournalModel = LKDLJournalModel}

      Dim DLJournalViewModel As New DLJournalViewModel(Me, True, Nothing, LKDLJournalViewModel, False)

      Await DLJournalViewModel.InitialiseDataloadAsync()

      Reply.ReplyObject = DLJournalViewModel
      ' Selection happens only after InitialiseDataloadAsync has completed, so the current item is
      ' already loaded when it is selected.
      Await SetCurrentListItemAsync(DLJournalViewModel)

    End Using

    Return Reply

  End Function

  ''' <summary>
  ''' An empty Predicate is passed to the proxy unchanged. Unlike the By-* lookups, appending here
  ''' (ClearList False) does not skip entries whose TransID is already present. On success the
  ''' caller receives a fresh ServerReplyContext, not the proxy's reply.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "",
                                            Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then
      ' Clearing happens before the server call. When ClearList is True and the call fails, the
      ' list therefore ends up empty rather than keeping its old items. The other lookup loaders
      ' share this order.
      VmList.Clear()
    End If

    Using CoreProxy As New Tortenix.Xperios.DataProxy.DLJournalProxy(UseMaster, False)

      Dim LKDLJournalModelListReply As ServerLKModelListReplyContext(Of LKDLJournalModel) = Await CoreProxy.DLJournalLookupAsync(Predicate)

      If Not LKDLJournalModelListReply.Success Then
        ' Returns the converted failure and skips RefreshCollectionList.
        Return LKDLJournalModelListReply.ToServerReplyContext
      End If

      For Each LKDLJournalModel As LKDLJournalModel In LKDLJournalModelListReply.ModelList

        Dim LKDLJournalViewModel As New LKDLJournalViewModel With {.LKDLJournalModel = LKDLJournalModel}

        ' Lookup entries are passed as the fourth argument with Nothing as the model. The item
        ' loaders do the reverse.
        Dim DLJournalViewModel As New DLJournalViewModel(Me, True, Nothing, LKDLJournalViewModel, False)

        Await DLJournalViewModel.InitialiseDataloadAsync()

      Next

    End Using

    ' Only this lookup loader refreshes the collection and moves to the first record. The By-*
    ' lookups leave that to the caller.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' Loads lookup entries for one academic year. It follows the same clear, fetch and wrap sequence
  ''' as GetLookupListAsync, but adds the TransID duplicate check and does not refresh the
  ''' collection.
  ''' </summary>
  Public Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid,
                                                      Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then
      VmList.Clear()
    End If

    Using CoreProxy As New Tortenix.Xperios.DataProxy.DLJournalProxy(UseMaster, False)

      Dim LKDLJournalModelListReply As ServerLKModelListReplyContext(Of LKDLJournalModel) = Await CoreProxy.DLJournalLookupByAcademicYearAsync(AcademicYear)

      If Not LKDLJournalModelListReply.Success Then
        Return LKDLJournalModelListReply.ToServerReplyContext
      End If

      For Each LKDLJournalModel As LKDLJournalModel In LKDLJournalModelListReply.ModelList

        ' When appending (ClearList False), entries whose TransID is already in VmList are
        ' skipped, so repeating a load does not duplicate rows. When the list was just cleared,
        ' no check runs and every entry in the reply is kept.
        If Not ClearList AndAlso VmList.Any(Function(a) a.TransID = LKDLJournalModel.TransID) Then Continue For

        Dim LKDLJournalViewModel As New LKDLJournalViewModel With {.LKDLJournalModel = LKDLJournalModel}

        Dim DLJournalViewModel As New DLJournalViewModel(Me, True, Nothing, LKDLJournalViewModel, False)

        Await DLJournalViewModel.InitialiseDataloadAsync()

      Next

    End Using

    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' Same flow as GetLookupByAcademicYearAsync, filtered on an academic year term.
  ''' </summary>
  Public Async Function GetLookupByAcademicYearTermAsync(AcademicYearTerm As Guid,
                                                          Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then
      VmList.Clear()
    End If

    Using CoreProxy As New Tortenix.Xperios.DataProxy.DLJournalProxy(UseMaster, False)

      Dim LKDLJournalModelListReply As ServerLKModelListReplyContext(Of LKDLJournalModel) = Await CoreProxy.DLJournalLookupByAcademicYearTermAsync(AcademicYearTerm)

      If Not LKDLJournalModelListReply.Success Then
        Return LKDLJournalModelListReply.ToServerReplyContext
      End If

      For Each LKDLJournalModel As LKDLJournalModel In LKDLJournalModelListReply.ModelList

        If Not ClearList AndAlso VmList.Any(Function(a) a.TransID = LKDLJournalModel.TransID) Then Continue For

        Dim LKDLJournalViewModel As New LKDLJournalViewModel With {.LKDLJournalModel = LKDLJournalModel}

        Dim DLJournalViewModel As New DLJournalViewModel(Me, True, Nothing, LKDLJournalViewModel, False)

        Await DLJournalViewModel.InitialiseDataloadAsync()

      Next

    End Using

    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' Same flow as GetLookupByAcademicYearAsync, filtered on a debtor.
  ''' </summary>
  Public Async Function GetLookupByDebtorAsync(Debtor As Guid,
                                                Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then
      VmList.Clear()
    End If

    Using CoreProxy As New Tortenix.Xperios.DataProxy.DLJournalProxy(UseMaster, False)

      Dim LKDLJournalModelListReply As ServerLKModelListReplyContext(Of LKDLJournalModel) = Await CoreProxy.DLJournalLookupByDebtorAsync(Debtor)

      If Not LKDLJournalModelListReply.Success Then
        Return LKDLJournalModelListReply.ToServerReplyContext
      End If

      For Each LKDLJournalModel As LKDLJournalModel In LKDLJournalModelListReply.ModelList

        If Not ClearList AndAlso VmList.Any(Function(a) a.TransID = LKDLJournalModel.TransID) Then Continue For

        Dim LKDLJournalViewModel As New LKDLJournalViewModel With {.LKDLJournalModel = LKDLJournalModel}

        Dim DLJournalViewModel As New DLJournalViewModel(Me, True, Nothing, LKDLJournalViewModel, False)

        Await DLJournalViewModel.InitialiseDataloadAsync()

      Next

    End Using

    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' Same flow as GetLookupByAcademicYearAsync, filtered on an invoice transaction ID.
  ''' </summary>
  Public Async Function GetLookupByInvoiceTransIDAsync(InvoiceTransID As Guid,
                                                        Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then
      VmList.Clear()
    End If

    Using CoreProxy As New Tortenix.Xperios.DataProxy.DLJournalProxy(UseMaster, False)

      Dim LKDLJournalModelListReply As ServerLKModelListReplyContext(Of LKDLJournalModel) = Await CoreProxy.DLJournalLookupByInvoiceTransIDAsync(InvoiceTransID)

      If Not LKDLJournalModelListReply.Success Then
        Return LKDLJournalModelListReply.ToServerReplyContext
      End If

      For Each LKDLJournalModel As LKDLJournalModel In LKDLJournalModelListReply.ModelList

        If Not ClearList AndAlso VmList.Any(Function(a) a.TransID = LKDLJournalModel.TransID) Then Continue For

        Dim LKDLJournalViewModel As New LKDLJournalViewModel With {.LKDLJournalModel = LKDLJournalModel}

        Dim DLJournalViewModel As New DLJournalViewModel(Me, True, Nothing, LKDLJournalViewModel, False)

        Await DLJournalViewModel.InitialiseDataloadAsync()

      Next

    End Using

    Return New ServerReplyContext

  End Function

#End Region

#Region " Model Lists "

  ''' <summary>
  ''' Loads one full model by ID and makes it the only item in the list. A failed call leaves the
  ''' existing items in place, because the list is cleared only after success. This differs from the
  ''' lookup loaders.
  ''' </summary>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

    Dim DLJournalModelReply As ServerModelReplyContext(Of DLJournalModel)

    DLJournalModelReply = Await New Tortenix.Xperios.DataProxy.DLJournalProxy(UseMaster, False).GetDLJournalModelAsync(ID)

    ' A reply with Success True but no Model is also returned as-is. A caller that checks only
    ' Success can therefore see success with nothing loaded.
    If Not DLJournalModelReply.Success OrElse DLJournalModelReply.Model Is Nothing Then
      Return DLJournalModelReply
    End If

    VmList.Clear()

    Await New DLJournalViewModel(Me, True, DLJournalModelReply.Model, Nothing, False).InitialiseDataloadAsync()

    If Not IsDependancyViewModel Then
      ' Runs only when IsDependancyViewModel is False. LookupsLoaded keeps the Boolean that
      ' LoadLookupsAsync returns.
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    ' Both list properties are announced so bindings to either one refresh.
    RaisePropertyChanged("VmList")
    RaisePropertyChanged("VmFilteredList")

    Return DLJournalModelReply

  End Function

  ''' <summary>
  ''' Loads one page, and XperiosViewModel.IncludeArchive controls whether archived rows are
  ''' requested. Offset = 0 serves as ClearList, so the first page replaces the list and later pages
  ''' append. For example, Offset 0 with Take 50 clears the list and loads up to 50 rows, then
  ''' Offset 50 adds the next batch. Lookups are not loaded here.
  ''' </summary>
  Public Async Function GetListAsync(Offset As Int32, Take As Int32) As Task(Of ServerReplyContext)

    Using CoreProxy As New Tortenix.Xperios.DataProxy.DLJournalProxy(UseMaster, False)

      Dim DLJournalModelListReply As ServerModelListReplyContext(Of DLJournalModel) = Await CoreProxy.GetDLJournalModelListAsync(XperiosViewModel.IncludeArchive,
                                                                                                                    Offset,
                                                                                                                    Take)
      Await LoadListAsync(DLJournalModelListReply, Offset = 0)

      ' The reply is returned even on failure. LoadListAsync has already ignored it in that case.
      Return DLJournalModelListReply.ToServerReplyContext

    End Using

  End Function

  ''' <summary>
  ''' Unlike the lookup loaders, these default to appending (ClearList False) and do not skip
  ''' entries already present by TransID.
  ''' </summary>
  Public Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid,
                                           Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLJournalModel))

    ' The reply goes to LoadListAsync unchecked. LoadListAsync handles failure, and the raw reply
    ' is returned to the caller.
    Dim DLJournalModelListReply As ServerModelListReplyContext(Of DLJournalModel) = Await New Tortenix.Xperios.DataProxy.DLJournalProxy(UseMaster, False).GetDLJournalModelListByAcademicYearAsync(AcademicYear)

    Await LoadListAsync(DLJournalModelListReply, ClearList)

    ' The lookup load runs even when the server call failed, because it depends only on
    ' IsDependancyViewModel.
    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return DLJournalModelListReply

  End Function

  ''' <summary>
  ''' Same flow as GetItemsByAcademicYearAsync, filtered on an academic year term.
  ''' </summary>
  Public Async Function GetItemsByAcademicYearTermAsync(AcademicYearTerm As Guid,
                                              Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLJournalModel))

    Dim DLJournalModelListReply As ServerModelListReplyContext(Of DLJournalModel) = Await New Tortenix.Xperios.DataProxy.DLJournalProxy(UseMaster, False).GetDLJournalModelListByAcademicYearTermAsync(AcademicYearTerm)

    Await LoadListAsync(DLJournalModelListReply, ClearList)

    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return DLJournalModelListReply

  End Function

  ''' <summary>
  ''' Same flow as GetItemsByAcademicYearAsync, filtered on a debtor.
  ''' </summary>
  Public Async Function GetItemsByDebtorAsync(Debtor As Guid,
                                  Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLJournalModel))

    Dim DLJournalModelListReply As ServerModelListReplyContext(Of DLJournalModel) = Await New Tortenix.Xperios.DataProxy.DLJournalProxy(UseMaster, False).GetDLJournalModelListByDebtorAsync(Debtor)

    Await LoadListAsync(DLJournalModelListReply, ClearList)

    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return DLJournalModelListReply

  End Function

  ''' <summary>
  ''' Same flow as GetItemsByAcademicYearAsync, filtered on an invoice transaction ID.
  ''' </summary>
  Public Async Function GetItemsByInvoiceTransIDAsync(InvoiceTransID As Guid,
                                           Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLJournalModel))

    Dim DLJournalModelListReply As ServerModelListReplyContext(Of DLJournalModel) = Await New Tortenix.Xperios.DataProxy.DLJournalProxy(UseMaster, False).GetDLJournalModelListByInvoiceTransIDAsync(InvoiceTransID)

    Await LoadListAsync(DLJournalModelListReply, ClearList)

    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return DLJournalModelListReply

  End Function

#End Region

#Region " Populate ViewModels "

  ''' <summary>
  ''' Shared by the item loaders. A failed reply returns before anything is cleared, so the current
  ''' items survive an unsuccessful load. ClearList defaults to True here, while the public
  ''' GetItemsBy* methods pass False by default.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of DLJournalModel),
                              Optional ClearList As Boolean = True) As Task

    If Not ServerReply.Success Then Return

    If ClearList Then
      VmList.Clear()
    End If

    For Each DLJournalModel As DLJournalModel In ServerReply.ModelList

      ' Each full model is passed with Nothing as the lookup argument. No duplicate check is made,
      ' so appending the same reply twice yields each row twice.
      Await New DLJournalViewModel(Me, True, DLJournalModel, Nothing, False).InitialiseDataloadAsync()

    Next

    ' The notifications are raised even when ModelList is empty, so a cleared list is still shown
    ' as empty.
    RaisePropertyChanged("VmList")
    RaisePropertyChanged("VmFilteredList")

  End Function

  ''' <summary>
  ''' Merges models supplied by a parent into this collection, updating matches by TransID and
  ''' creating view models for the rest.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of DLJournalModel)) As Task

    ' The variable is reassigned on every pass by the TransID search, so nothing carries over
    ' between models.
    Dim DLJournalViewModel As DLJournalViewModel

    For Each DLJournalModel As DLJournalModel In ItemList

      ' An existing item is matched on its TransID. A match has its ItemModel replaced in place
      ' rather than being rebuilt, so references to that view model stay valid.
      DLJournalViewModel = CType(VmList.Where(Function(a) a.TransID = DLJournalModel.TransID).FirstOrDefault(), DLJournalViewModel)

      ' Items already in VmList whose TransID is not in ItemList are left alone. This method never
      ' clears the list and never removes items.
      If DLJournalViewModel Is Nothing Then
        DLJournalViewModel = New DLJournalViewModel(Me, True, DLJournalModel, Nothing, False)
      Else
        DLJournalViewModel.ItemModel = DLJournalModel
      End If

      ' Both new and updated view models are initialised again, so a replaced ItemModel is
      ' reloaded just like a new one.
      Await DLJournalViewModel.InitialiseDataloadAsync()

      ' Only this dependant path loads linked tables, once per model, after initialisation. The
      ' other loaders stop at InitialiseDataloadAsync.
      Await DLJournalViewModel.GetLinkedTablesAsync

    Next

  End Function

#End Region

End Class
