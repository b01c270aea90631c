' Keeps the inherited VmList of receipt view models in step with the server through
' DLReceiptProxy. Lookup loaders wrap light LKDLReceiptModel rows in an LKDLReceiptViewModel,
' while item loaders pass full DLReceiptModel records; both build a DLReceiptViewModel per record
' and await its InitialiseDataloadAsync. Saving runs through UpdateListAsync: each changed item
' fills shared lists, one proxy call saves them, the returned models are loaded back in, and
' IncrementUpdateStages then bumps the root view model's counter. The ColLabel properties give
' grid headers, preferring a user-defined description over the language table.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class DLReceiptViewModelCollection
  Inherits ContactLedgerViewModelCollection

  ''' <summary>
  ''' IsDependancyViewModel defaults to True, and in that case the GetItem loaders leave
  ''' LoadLookupsAsync to the caller; pass False for a standalone collection that must load its own
  ''' lookups.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    MyBase.New(RootViewModel, ParentViewModel, IsDependancyViewModel)
  End Sub


  ''' <summary>
  ''' Every ColLabel property follows the same two-step lookup: UserGetLabelDsc fills lvalue and
  ''' returns True when a user label exists for the key; only when it returns False is the language
  ''' table asked, with the English text as the default. Example: no user label for "AcademicYear"
  ''' gives the language entry or "Academic Year".
  ''' </summary>
  Public ReadOnly Property AcademicYear_ColLabel As String
    Get
      Dim lret As Boolean
      Dim lvalue As String = ""
      lret = UserGetLabelDsc("AcademicYear", lvalue)
      If Not lret Then
        lvalue = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      End If
      Return lvalue
    End Get
  End Property
  Public ReadOnly Property CardTransaction_ColLabel As String
    Get
      Dim lret As Boolean
      Dim lvalue As String = ""
      lret = UserGetLabelDsc("CardTransaction", lvalue)
      If Not lret Then
        lvalue = XperiosLanguage.GetLanguageString("CardTransaction", "Card Transaction")
      End If
      Return lvalue
    End Get
  End Property
  Public ReadOnly Property ChequeNo_ColLabel As String
    Get
      Dim lret As Boolean
      Dim lvalue As String = ""
      lret = UserGetLabelDsc("ChequeNo", lvalue)
      If Not lret Then
        lvalue = XperiosLanguage.GetLanguageString("ChequeNo", "Cheque No")
      End If
      Return lvalue
    End Get
  End Property
  Public ReadOnly Property Debtor_ColLabel As String
    Get
      Dim lret As Boolean
      Dim lvalue As String = ""
      lret = UserGetLabelDsc("Debtor", lvalue)
      If Not lret Then
        lvalue = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If
      Return lvalue
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_ColLabel As String
    Get
      Dim lret As Boolean
      Dim lvalue As String = ""
      lret = UserGetLabelDsc("InvoiceTransID", lvalue)
      If Not lret Then
        lvalue = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
      End If
      Return lvalue
    End Get
  End Property
  Public ReadOnly Property Narrative_ColLabel As String
    Get
      Dim lret As Boolean
      Dim lvalue As String = ""
      lret = UserGetLabelDsc("Narrative", lvalue)
      If Not lret Then
        lvalue = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
      End If
      Return lvalue
    End Get
  End Property
  Public ReadOnly Property PaySlipDate_ColLabel As String
    Get
      Dim lret As Boolean
      Dim lvalue As String = ""
      lret = UserGetLabelDsc("PaySlipDate", lvalue)
      If Not lret Then
        lvalue = XperiosLanguage.GetLanguageString("PaySlipDate", "Pay Slip Date")
      End If
      Return lvalue
    End Get
  End Property
  Public ReadOnly Property PaySlipNo_ColLabel As String
    Get
      Dim lret As Boolean
      Dim lvalue As String = ""
      lret = UserGetLabelDsc("PaySlipNo", lvalue)
      If Not lret Then
        lvalue = XperiosLanguage.GetLanguageString("PaySlipNo", "Pay Slip No")
      End If
      Return lvalue
    End Get
  End Property
  Public ReadOnly Property ReceiptType_ColLabel As String
    Get
      Dim lret As Boolean
      Dim lvalue As String = ""
      lret = UserGetLabelDsc("ReceiptType", lvalue)
      If Not lret Then
        lvalue = XperiosLanguage.GetLanguageString("ReceiptType", "Receipt Type")
      End If
      Return lvalue
    End Get
  End Property
  Public ReadOnly Property TransID_ColLabel As String
    Get
      Dim lret As Boolean
      Dim lvalue As String = ""
      lret = UserGetLabelDsc("TransID", lvalue)
      If Not lret Then
        lvalue = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
      End If
      Return lvalue
    End Get
  End Property


  ''' <summary>
  ''' Adds at most one to RootViewModel.UpdateStages per call, however many items are pending.
  ''' Example: five items with two still flagged as added, modified or deleted raise the count by 1,
  ''' and none flagged leaves it unchanged. Items without an ItemModelBase are ignored, and nothing
  ''' happens without a root.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If RootViewModel IsNot Nothing Then
      If (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count > 0 Then
        RootViewModel.UpdateStages += 1
      End If
    End If
  End Sub

#Region "Lookup Loading"

  ''' <summary>
  ''' Loads a single lookup record by ID and makes it the current list item; VmList is not cleared
  ''' first.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of DLReceiptViewModel))
    Dim lloadreply As New ServerObjectReplyContext(Of DLReceiptViewModel)()
    Using ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)

      Dim lproxyreply = Await ldata.DLReceiptLookupItemAsync(ID)

      ' On a failed proxy reply the error is copied into the result and ReplyObject stays Nothing,
      ' so callers must check Success before using it.
      If Not lproxyreply.Success Then
        lloadreply.SetError(lproxyreply.ErrorContext, "")
        Return lloadreply
      End If

      ' The full item model is Nothing here; only the lookup wrapper carries the data for this
      ' view model.
      Dim lvm As New DLReceiptViewModel(Me, True, Nothing, New LKDLReceiptViewModel() With {.LKDLReceiptModel = lproxyreply.Model}, False)


      Dim lloadreply2 = Await lvm.InitialiseDataloadAsync()
      lloadreply.ReplyObject = lvm
      ' SetCurrentListItemAsync runs only after InitialiseDataloadAsync has finished, so the item
      ' is fully set up when it becomes current.
      Await SetCurrentListItemAsync(lvm)
    End Using

    Return lloadreply
  End Function

  ''' <summary>
  ''' Predicate is passed to the proxy unchanged, and an empty string is sent as is. VmList is
  ''' cleared before the server call, so a failed lookup still leaves the list empty.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then VmList.Clear()
    Using ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)
      Dim lproxyreply = Await ldata.DLReceiptLookupAsync(Predicate)


      If Not lproxyreply.Success Then Return lproxyreply.ToServerReplyContext()
      Dim lmodel As LKDLReceiptModel
      ' The loop never adds lvm to VmList itself; it only constructs each view model with this
      ' collection as its parent and awaits its initial load.
      For Each lmodel In lproxyreply.ModelList

        Dim lvm As New DLReceiptViewModel(Me, True, Nothing, New LKDLReceiptViewModel() With {.LKDLReceiptModel = lmodel}, False)

        Dim lloadreply = Await lvm.InitialiseDataloadAsync()
      Next
    End Using
    ' Of the lookup loaders, only this one refreshes the collection afterwards, keeping the
    ' current record where it was.
    RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)

    Return New ServerReplyContext()
  End Function

  ''' <summary>
  ''' Lookup loaders default ClearList to True, unlike the GetItemsBy loaders, which default to
  ''' False.
  ''' </summary>
  Public Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    ' Clearing happens before the proxy call, so the list is emptied even when the lookup then
    ' fails.
    If ClearList Then VmList.Clear()
    Using ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)
      Dim lproxyreply = Await ldata.DLReceiptLookupByAcademicYearAsync(AcademicYear)


      If Not lproxyreply.Success Then Return lproxyreply.ToServerReplyContext()
      For Each lmodel As LKDLReceiptModel In lproxyreply.ModelList
        ' When appending, a record is skipped if VmList already holds an item with the same ID.
        ' Example: VmList holds A and B and the server returns B and C, so only C gets a new view
        ' model. After a clear the check is skipped.
        If Not ClearList Then
          If VmList.Any(Function(x As DLReceiptViewModel) x.ID = lmodel.ID) Then
            Continue For
          End If
        End If

        Dim lvm As New DLReceiptViewModel(Me, True, Nothing, New LKDLReceiptViewModel() With {.LKDLReceiptModel = lmodel}, False)

        Dim lloadreply = Await lvm.InitialiseDataloadAsync()
      Next
    End Using


    Return New ServerReplyContext()
  End Function

  ''' <summary>
  ''' Same flow as the academic year lookup, keyed on the card transaction; with ClearList False,
  ''' records whose ID is already listed are skipped.
  ''' </summary>
  Public Async Function GetLookupByCardTransactionAsync(CardTransaction As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then VmList.Clear()
    Using ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)
      Dim lproxyreply = Await ldata.DLReceiptLookupByCardTransactionAsync(CardTransaction)


      If Not lproxyreply.Success Then Return lproxyreply.ToServerReplyContext()
      For Each lmodel As LKDLReceiptModel In lproxyreply.ModelList
        If Not ClearList Then
          If VmList.Any(Function(x As DLReceiptViewModel) x.ID = lmodel.ID) Then
            Continue For
          End If
        End If

        Dim lvm As New DLReceiptViewModel(Me, True, Nothing, New LKDLReceiptViewModel() With {.LKDLReceiptModel = lmodel}, False)

        Dim lloadreply = Await lvm.InitialiseDataloadAsync()
      Next
    End Using


    Return New ServerReplyContext()
  End Function

  ''' <summary>
  ''' Same flow, keyed on the debtor; with ClearList False, records whose ID is already listed are
  ''' skipped.
  ''' </summary>
  Public Async Function GetLookupByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then VmList.Clear()
    Using ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)
      Dim lproxyreply = Await ldata.DLReceiptLookupByDebtorAsync(Debtor)


      If Not lproxyreply.Success Then Return lproxyreply.ToServerReplyContext()
      For Each lmodel As LKDLReceiptModel In lproxyreply.ModelList
        If Not ClearList Then
          If VmList.Any(Function(x As DLReceiptViewModel) x.ID = lmodel.ID) Then
            Continue For
          End If
        End If

        Dim lvm As New DLReceiptViewModel(Me, True, Nothing, New LKDLReceiptViewModel() With {.LKDLReceiptModel = lmodel}, False)

        Dim lloadreply = Await lvm.InitialiseDataloadAsync()
      Next
    End Using


    Return New ServerReplyContext()
  End Function

  ''' <summary>
  ''' Filters on debtor and invoice transaction together, both passed to the proxy; with ClearList
  ''' False, records whose ID is already listed are skipped.
  ''' </summary>
  Public Async Function GetLookupByDebtorInvoiceTransIDAsync(Debtor As Guid, InvoiceTransID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then VmList.Clear()
    Using ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)
      Dim lproxyreply = Await ldata.DLReceiptLookupByDebtorInvoiceTransIDAsync(Debtor, InvoiceTransID)


      If Not lproxyreply.Success Then Return lproxyreply.ToServerReplyContext()
      For Each lmodel As LKDLReceiptModel In lproxyreply.ModelList
        If Not ClearList Then
          If VmList.Any(Function(x As DLReceiptViewModel) x.ID = lmodel.ID) Then
            Continue For
          End If
        End If

        Dim lvm As New DLReceiptViewModel(Me, True, Nothing, New LKDLReceiptViewModel() With {.LKDLReceiptModel = lmodel}, False)

        Dim lloadreply = Await lvm.InitialiseDataloadAsync()
      Next
    End Using


    Return New ServerReplyContext()
  End Function

  ''' <summary>
  ''' Unlike the other keyed lookups, this one has no ID check, so with ClearList False every
  ''' returned record gets a new view model even if it is already listed.
  ''' </summary>
  Public Async Function GetLookupByTransNoAsync(TransNo As Integer, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then VmList.Clear()
    Using ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)
      Dim lproxyreply = Await ldata.DLReceiptLookupByTransNoAsync(TransNo)


      If Not lproxyreply.Success Then Return lproxyreply.ToServerReplyContext()
      Dim lmodel As LKDLReceiptModel
      For Each lmodel In lproxyreply.ModelList

        Dim lvm As New DLReceiptViewModel(Me, True, Nothing, New LKDLReceiptViewModel() With {.LKDLReceiptModel = lmodel}, False)

        Dim lloadreply = Await lvm.InitialiseDataloadAsync()
      Next
    End Using
    Return New ServerReplyContext()
  End Function

#End Region

#Region "Item Loading"

  ''' <summary>
  ''' Replaces the whole list with the single record only when the call succeeds and returns a
  ''' model. On failure, or a missing model, VmList is left untouched and the reply is still
  ''' returned for the caller to inspect.
  ''' </summary>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
    Dim lloadreply As ServerModelReplyContext(Of DLReceiptModel)
    Dim ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)

    lloadreply = Await ldata.GetDLReceiptModelAsync(ID)
    If lloadreply.Success AndAlso lloadreply.Model IsNot Nothing Then
      Dim lvm As DLReceiptViewModel
      VmList.Clear()
      lvm = New DLReceiptViewModel(Me, True, lloadreply.Model, Nothing, False)


      Await lvm.InitialiseDataloadAsync()

      If Not IsDependancyViewModel Then            'If this is a dependant viw model, the coller has to load the lookups
        LookupsLoaded = Await LoadLookupsAsync()
      End If

      ' Both list properties are announced so that bindings to the raw and filtered lists refresh
      ' after the replacement.
      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")
    End If
    Return lloadreply
  End Function

  ''' <summary>
  ''' Paged load: the list is cleared only for the first page. Example: Offset 0 with Take 50
  ''' replaces the list, then Offset 50 with Take 50 appends the next 50. IncludeArchive is passed
  ''' through to the proxy.
  ''' </summary>
  Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

    Using ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)

      Dim lloadreply = Await ldata.GetDLReceiptModelListAsync(IncludeArchive, Offset, Take)

      Await LoadListAsync(lloadreply, Offset = 0)

      Return lloadreply.ToServerReplyContext()
    End Using
  End Function

  ''' <summary>
  ''' ClearList defaults to False, so calling this repeatedly appends. The reply is returned whether
  ''' or not it succeeded, and lookups are loaded even after a failed fetch when this is not a
  ''' dependency view model.
  ''' </summary>
  Public Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))
    Dim ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)
    Dim lloadreply As ServerModelListReplyContext(Of DLReceiptModel) = Await ldata.GetDLReceiptModelListByAcademicYearAsync(AcademicYear)

    Await LoadListAsync(lloadreply, ClearList)

    If Not IsDependancyViewModel Then            'If this is a dependant viw model, the coller has to load the lookups
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return lloadreply
  End Function

  ''' <summary>
  ''' Same pattern as GetItemsByAcademicYearAsync, keyed on the card transaction.
  ''' </summary>
  Public Async Function GetItemsByCardTransactionAsync(CardTransaction As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))
    Dim ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)
    Dim lloadreply As ServerModelListReplyContext(Of DLReceiptModel) = Await ldata.GetDLReceiptModelListByCardTransactionAsync(CardTransaction)

    Await LoadListAsync(lloadreply, ClearList)

    If Not IsDependancyViewModel Then            'If this is a dependant viw model, the coller has to load the lookups
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return lloadreply
  End Function

  ''' <summary>
  ''' Same pattern, keyed on the debtor.
  ''' </summary>
  Public Async Function GetItemsByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))
    Dim ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)
    Dim lloadreply As ServerModelListReplyContext(Of DLReceiptModel) = Await ldata.GetDLReceiptModelListByDebtorAsync(Debtor)

    Await LoadListAsync(lloadreply, ClearList)

    If Not IsDependancyViewModel Then            'If this is a dependant viw model, the coller has to load the lookups
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return lloadreply
  End Function

  ''' <summary>
  ''' Same pattern, filtered on both debtor and invoice transaction.
  ''' </summary>
  Public Async Function GetItemsByDebtorInvoiceTransIDAsync(Debtor As Guid, InvoiceTransID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))
    Dim ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)
    Dim lloadreply As ServerModelListReplyContext(Of DLReceiptModel) = Await ldata.GetDLReceiptModelListByDebtorInvoiceTransIDAsync(Debtor, InvoiceTransID)

    Await LoadListAsync(lloadreply, ClearList)

    If Not IsDependancyViewModel Then            'If this is a dependant viw model, the coller has to load the lookups
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return lloadreply
  End Function

  ''' <summary>
  ''' Same pattern, keyed on the integer transaction number.
  ''' </summary>
  Public Async Function GetItemsByTransNoAsync(TransNo As Integer, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))
    Dim ldata As DLReceiptProxy = New DLReceiptProxy(UseMaster, False)
    Dim lloadreply As ServerModelListReplyContext(Of DLReceiptModel) = Await ldata.GetDLReceiptModelListByTransNoAsync(TransNo)

    Await LoadListAsync(lloadreply, ClearList)

    If Not IsDependancyViewModel Then            'If this is a dependant viw model, the coller has to load the lookups
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return lloadreply
  End Function

  ''' <summary>
  ''' Shared by the item loaders and UpdateListAsync. A failed reply changes nothing, not even the
  ''' clear, so a failed fetch keeps the old list; this differs from the lookup loaders, which clear
  ''' first.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of DLReceiptModel), Optional ClearList As Boolean = True) As Task
    If ServerReply.Success Then
      If ClearList Then VmList.Clear()
      For Each lmodel In ServerReply.ModelList
        Dim lvm As New DLReceiptViewModel(Me, True, lmodel, Nothing, False)

        Dim lloadreply = Await lvm.InitialiseDataloadAsync()
      Next
      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")
    End If
  End Function

#End Region


  ''' <summary>
  ''' Syncs view models with a model list supplied by a parent. An existing view model is matched by
  ''' object identity with its ItemModel, not by ID, so an equal but separate model instance gets a
  ''' new view model.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of DLReceiptModel)) As Task
    Dim ldvm As DLReceiptViewModel

    For Each lmodel In ItemList
      ldvm = VmList.Where(Function(a As DLReceiptViewModel) a.ItemModel Is lmodel).FirstOrDefault

      If ldvm Is Nothing Then
        ldvm = New DLReceiptViewModel(Me, True, lmodel, Nothing, False)
      Else
        ldvm.ItemModel = lmodel
      End If

      ' For each model, the initial data load is awaited before its linked tables are fetched, one
      ' model at a time in list order.
      Await ldvm.InitialiseDataloadAsync()
      Await ldvm.GetLinkedTablesAsync                                                            'Fetch any linked tables
    Next
  End Function


  ''' <summary>
  ''' Saves in two phases: each view model that needs updating for ObjectStateAction adds its
  ''' changes to newmodellist and the ID lists, then one proxy call saves the gathered models
  ''' together.
  ''' </summary>
  Public Overrides Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
    Dim newmodellist As New List(Of DLReceiptModel)
    Dim runiqueidlist As New List(Of Guid)

    Dim ldoneuniqueidlist As New List(Of Guid)
    For Each lvm In (From x In VmList Where x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      Dim lreply = Await lvm.UpdateItemAsync(ObjectStateAction, newmodellist, runiqueidlist, ldoneuniqueidlist)
      ' The first item that fails ends the save: no bulk update is sent and IncrementUpdateStages
      ' is not called.
      If Not lreply.Success Then Return lreply
    Next

    'Update all listed items
    Dim lupdatereply As ServerModelListReplyContext(Of DLReceiptModel)

    lupdatereply = Await (New DLReceiptProxy(UseMaster)).UpdateDLReceiptsReturnDataAsync(newmodellist)
    If lupdatereply.Success Then
      ' The saved models returned by the server are appended to the list without clearing it.
      Await LoadListAsync(lupdatereply, False)
    End If
    ' Runs whether or not the bulk update succeeded, counting a stage only if items are still
    ' flagged as changed.
    IncrementUpdateStages()
    Return lupdatereply.ToServerReplyContext
  End Function

#Region "Partial"

#End Region


End Class
