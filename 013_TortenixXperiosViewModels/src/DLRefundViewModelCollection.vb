' Wraps refund records in a collection view model that loads and saves them through a
' DLRefundProxy and also supplies the column captions for them. Each record becomes a
' DLRefundViewModel that receives this collection as its first constructor argument; none of the
' loops add to VmList directly. The lookup methods build light view models from LKDLRefundModel
' rows, while the Get methods build full view models from DLRefundModel rows and can pull
' dependants such as refund lines. To save, UpdateListAsync sends the changed models in one proxy
' call and then IncrementUpdateStages adds one to the root view model's UpdateStages counter, but
' only if some item actually changed.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Text.Json.Serialization

Public Class DLRefundViewModelCollection
  Inherits ContactLedgerViewModelCollection

  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
    MyBase.New(RootViewModel, ParentViewModel, IsDependancyViewModel)

  End Sub

#Region "Column Labels"

  ''' <summary>
  ''' Every caption property follows the same pattern: UserGetLabelDsc returns True and fills Result
  ''' when a user-defined label exists for the key. Otherwise the caption comes from XperiosLanguage
  ''' for the same key, with the English text passed as its second argument; for example, with no
  ''' user label for "AuthorisedBy" the language lookup receives "Authorised By".
  ''' </summary>
  Public ReadOnly Property AuthorisedBy_ColLabel As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("AuthorisedBy", Result) = False Then
        Return XperiosLanguage.GetLanguageString("AuthorisedBy", "Authorised By")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property AuthorisedDate_ColLabel As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("AuthorisedDate", Result) = False Then
        Return XperiosLanguage.GetLanguageString("AuthorisedDate", "Authorised Date")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property CreatedBy_ColLabel As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("CreatedBy", Result) = False Then
        Return XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property Debtor_ColLabel As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("Debtor", Result) = False Then
        Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property InvoiceTransID_ColLabel As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("InvoiceTransID", Result) = False Then
        Return XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property Narrative_ColLabel As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("Narrative", Result) = False Then
        Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
      End If
      Return Result
    End Get
  End Property
  Public ReadOnly Property TransID_ColLabel As String
    Get
      Dim Result As String = ""
      If Me.UserGetLabelDsc("TransID", Result) = False Then
        Return XperiosLanguage.GetLanguageString("TransID", "Trans ID")
      End If
      Return Result
    End Get
  End Property

#End Region 'Column Labels

#Region "Update Stages"

  ''' <summary>
  ''' Adds at most one to the root counter per call, however many items changed. With three items of
  ''' which one is modified, UpdateStages rises by 1. If no item is added, modified or deleted, or
  ''' there is no root view model, the counter stays as it is.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If Me.RootViewModel Is Nothing Then Return
    ' Items with no ItemModelBase are ignored, so a list holding only lookup rows never counts as
    ' changed.
    If (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count = 0 Then Return
    Me.RootViewModel.UpdateStages += 1
  End Sub

  ''' <summary>
  ''' The pending refund models go to the server in one proxy call, which accepts their changes
  ''' once the server succeeds.
  ''' </summary>
  Public Overrides Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AddAndUpdateChanges) As Task(Of ServerReplyContext)
    ' The filter depends on ObjectStateAction through IsUpdateRequired, and the CType cast
    ' requires every item model that passes the filter to be a DLRefundModel. If nothing passes,
    ' an empty list is still sent to the proxy.
    Dim ModelList As New List(Of DLRefundModel)(From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select CType(x.ItemModelBase, DLRefundModel))
    Dim UpdateReply As ServerReplyContext = Await New DLRefundProxy(Me.UseMaster, False).UpdateDLRefundModelListAsync(ModelList)
    ' Runs after the server call whatever UpdateReply reports, so the root counter reflects
    ' pending local changes and not whether the server succeeded.
    IncrementUpdateStages()
    Return UpdateReply
  End Function

#End Region 'Update Stages

#Region "LKDLRefundModel"

  ''' <summary>
  ''' Fetches a single lookup row by ID. On failure, the reply's error is copied over and the
  ''' current item is not touched. On success, the view model is built with no full model and an
  ''' LKDLRefundViewModel wrapper, then initialised.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of DLRefundViewModel))

    Dim cServerReply As New ServerObjectReplyContext(Of DLRefundViewModel)
    Using cRowProxy As New DLRefundProxy(Me.UseMaster, False)
      Dim cServerRLKModelReply As ServerLKModelReplyContext(Of LKDLRefundModel) = Await cRowProxy.DLRefundLookupItemAsync(ID)
      If cServerRLKModelReply.Success = False Then
        cServerReply.SetError(cServerRLKModelReply.ErrorContext, "")
        Return cServerReply
      End If
      cServerReply.ReplyObject = New DLRefundViewModel(Me, True, Nothing, New LKDLRefundViewModel With {.LKDLRefundModel = cServerRLKModelReply.Model}, False)
      Await cServerReply.ReplyObject.InitialiseDataloadAsync()

    End Using

    ' Runs after the Using block has disposed the proxy, and makes the freshly loaded lookup item
    ' the collection's current item.
    Await Me.SetCurrentListItemAsync(cServerReply.ReplyObject)

    Return cServerReply

  End Function

  ''' <summary>
  ''' The Predicate string goes unchanged to the server lookup. Unlike the GetLookupBy methods, this
  ''' one does not skip rows already in the list when ClearList is False.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "",
                                           Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

    ' The list is cleared before the server call, so a failed reply leaves it empty rather than
    ' unchanged.
    If ClearList = True Then Me.VmList.Clear()
    Using cRowProxy As New DLRefundProxy(Me.UseMaster, False)
      Dim cServerRLKModelListReply = Await cRowProxy.DLRefundLookupAsync(Predicate)
      If cServerRLKModelListReply.Success = False Then Return cServerRLKModelListReply.ToServerReplyContext
      For Each cModel In cServerRLKModelListReply.ModelList
        Await New DLRefundViewModel(Me, True, Nothing, New LKDLRefundViewModel With {.LKDLRefundModel = cModel}, False).InitialiseDataloadAsync()
      Next
    End Using

    ' This is the only lookup method that refreshes the collection afterwards, and it keeps the
    ' current record where possible.
    Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)

    Return New ServerReplyContext


  End Function

  ''' <summary>
  ''' Loads lookup rows for one debtor. With ClearList False the results are merged into the
  ''' existing list instead of replacing it.
  ''' </summary>
  Public Async Function GetLookupByDebtorAsync(ByVal Debtor As Guid,
                                               Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList = True Then Me.VmList.Clear()
    Using cRowProxy As New DLRefundProxy(Me.UseMaster, False)
      Dim cServerRLKModelListReply = Await cRowProxy.DLRefundLookupByDebtorAsync(Debtor)
      If cServerRLKModelListReply.Success = False Then Return cServerRLKModelListReply.ToServerReplyContext
      For Each cModel In cServerRLKModelListReply.ModelList
        If ClearList = False Then
          ' Rows are de-duplicated by comparing the lookup model's ID with each existing item's
          ' TransID. If TransID X is already listed, a returned row with ID X is skipped and the
          ' others are added.
          If Me.VmList.Any(Function(a) (a.TransID = cModel.ID)) Then Continue For
        End If
        Await New DLRefundViewModel(Me, True, Nothing, New LKDLRefundViewModel With {.LKDLRefundModel = cModel}, False).InitialiseDataloadAsync()
      Next
    End Using


    Return New ServerReplyContext


  End Function

  ''' <summary>
  ''' Works like GetLookupByDebtorAsync, but narrows the server query to one debtor and one invoice
  ''' transaction.
  ''' </summary>
  Public Async Function GetLookupByDebtorInvoiceTransIDAsync(ByVal Debtor As Guid,
                                                             ByVal InvoiceTransID As Guid,
                                                             Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList = True Then Me.VmList.Clear()
    Using cRowProxy As New DLRefundProxy(Me.UseMaster, False)
      Dim cServerRLKModelListReply = Await cRowProxy.DLRefundLookupByDebtorInvoiceTransIDAsync(Debtor, InvoiceTransID)
      If cServerRLKModelListReply.Success = False Then Return cServerRLKModelListReply.ToServerReplyContext
      For Each cModel In cServerRLKModelListReply.ModelList
        If ClearList = False Then
          If Me.VmList.Any(Function(a) (a.TransID = cModel.ID)) Then Continue For
        End If
        Await New DLRefundViewModel(Me, True, Nothing, New LKDLRefundViewModel With {.LKDLRefundModel = cModel}, False).InitialiseDataloadAsync()
      Next
    End Using


    Return New ServerReplyContext


  End Function

  ''' <summary>
  ''' Works like the debtor lookup, keyed on AuthorisedBy, with the same clear-or-merge behaviour.
  ''' </summary>
  Public Async Function GetLookupByAuthorisedByAsync(ByVal AuthorisedBy As Guid,
                                                     Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList = True Then Me.VmList.Clear()
    Using cRowProxy As New DLRefundProxy(Me.UseMaster, False)
      Dim cServerRLKModelListReply = Await cRowProxy.DLRefundLookupByAuthorisedByAsync(AuthorisedBy)
      If cServerRLKModelListReply.Success = False Then Return cServerRLKModelListReply.ToServerReplyContext
      For Each cModel In cServerRLKModelListReply.ModelList
        If ClearList = False Then
          If Me.VmList.Any(Function(a) (a.TransID = cModel.ID)) Then Continue For
        End If
        Await New DLRefundViewModel(Me, True, Nothing, New LKDLRefundViewModel With {.LKDLRefundModel = cModel}, False).InitialiseDataloadAsync()
      Next
    End Using


    Return New ServerReplyContext


  End Function

  ''' <summary>
  ''' Works like the debtor lookup, keyed on CreatedBy, with the same clear-or-merge behaviour.
  ''' </summary>
  Public Async Function GetLookupByCreatedByAsync(ByVal CreatedBy As Guid,
                                                  Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList = True Then Me.VmList.Clear()
    Using cRowProxy As New DLRefundProxy(Me.UseMaster, False)
      Dim cServerRLKModelListReply = Await cRowProxy.DLRefundLookupByCreatedByAsync(CreatedBy)
      If cServerRLKModelListReply.Success = False Then Return cServerRLKModelListReply.ToServerReplyContext
      For Each cModel In cServerRLKModelListReply.ModelList
        If ClearList = False Then
          If Me.VmList.Any(Function(a) (a.TransID = cModel.ID)) Then Continue For
        End If
        Await New DLRefundViewModel(Me, True, Nothing, New LKDLRefundViewModel With {.LKDLRefundModel = cModel}, False).InitialiseDataloadAsync()
      Next
    End Using


    Return New ServerReplyContext


  End Function



#End Region 'LKDLRefundModel

#Region "Load Methods"

  ''' <summary>
  ''' Loads one full refund and shows it as the only item in the list. A failed reply, or a success
  ''' with no model, returns before the list is cleared, so the existing items survive.
  ''' </summary>
  Public Async Function GetItemAsync(ByVal ID As Guid, ByVal DLRefundDependantsFlag As DLRefundDependantEnum) As Task(Of ServerReplyContext)

    Dim cDLRefundModelReply As ServerModelReplyContext(Of DLRefundModel)

    cDLRefundModelReply = Await New DLRefundProxy(Me.UseMaster, False).GetDLRefundModelAsync(ID, DLRefundDependantsFlag)
    If cDLRefundModelReply.Success = False OrElse cDLRefundModelReply.Model Is Nothing Then Return cDLRefundModelReply
    Me.VmList.Clear()
    Dim cDLRefundViewModel As New DLRefundViewModel(Me, True, cDLRefundModelReply.Model, Nothing, False)
    Await cDLRefundViewModel.InitialiseDataloadAsync()
    ' DLRefundDependantsFlag is a bitmask. The refund lines are loaded into the child collection
    ' only when the DLRefundLineModel bit is set, from the models the server already returned with
    ' the refund.
    If (DLRefundDependantsFlag And DLRefundDependantEnum.DLRefundLineModel) <> 0 Then
      Await cDLRefundViewModel.DLRefundLineViewModelCollection.LoadDependantListAsync(cDLRefundModelReply.Model.DLRefundLineModels)
    End If
    ' Lookups are loaded only when this collection is the top-level one. A dependency collection
    ' leaves LookupsLoaded unchanged.
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If
    ' Both list properties are raised so bound views rebind after the list was cleared and
    ' rebuilt.
    Me.RaisePropertyChanged("VmList")
    Me.RaisePropertyChanged("VmFilteredList")

    Return cDLRefundModelReply

  End Function

  ''' <summary>
  ''' Fetches one page of refunds, including archived ones when XperiosViewModel.IncludeArchive is
  ''' set. Offset = 0 clears the list, so the first page replaces the contents and later pages
  ''' append: Offset 0, Take 50 replaces, then Offset 50, Take 50 adds the next 50.
  ''' </summary>
  Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

    Dim cDLRefundModelListReply As ServerModelListReplyContext(Of DLRefundModel)

    Using cRowProxy As New DLRefundProxy(Me.UseMaster, False)
      cDLRefundModelListReply = Await cRowProxy.GetDLRefundModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      Await Me.LoadListAsync(cDLRefundModelListReply, Offset = 0)

      Return cDLRefundModelListReply.ToServerReplyContext
    End Using

  End Function

  ''' <summary>
  ''' ClearList defaults to False here, so repeated calls accumulate items unless the caller asks
  ''' for a clear. IncludeDLRefundDependantsMask is passed to the server as a plain Integer. The
  ''' full reply is returned so callers can read the models themselves.
  ''' </summary>
  Public Async Function GetItemsByDebtorAsync(ByVal Debtor As Guid,
                                              Optional ByVal IncludeDLRefundDependantsMask As Integer = 0,
                                              Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundModel))

    Dim cDLRefundModelListReply As ServerModelListReplyContext(Of DLRefundModel)

    cDLRefundModelListReply = Await New DLRefundProxy(Me.UseMaster, False).GetDLRefundModelListByDebtorAsync(Debtor, IncludeDLRefundDependantsMask)
    Await Me.LoadListAsync(cDLRefundModelListReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return cDLRefundModelListReply

  End Function

  ''' <summary>
  ''' Works like GetItemsByDebtorAsync, with the server query also restricted to one invoice
  ''' transaction.
  ''' </summary>
  Public Async Function GetItemsByDebtorInvoiceTransIDAsync(ByVal Debtor As Guid,
                                                            ByVal InvoiceTransID As Guid,
                                                            Optional ByVal IncludeDLRefundDependantsMask As Integer = 0,
                                                            Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundModel))

    Dim cDLRefundModelListReply As ServerModelListReplyContext(Of DLRefundModel)

    cDLRefundModelListReply = Await New DLRefundProxy(Me.UseMaster, False).GetDLRefundModelListByDebtorInvoiceTransIDAsync(Debtor, InvoiceTransID, IncludeDLRefundDependantsMask)
    Await Me.LoadListAsync(cDLRefundModelListReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return cDLRefundModelListReply

  End Function

  ''' <summary>
  ''' Works like GetItemsByDebtorAsync, with the server query keyed on AuthorisedBy.
  ''' </summary>
  Public Async Function GetItemsByAuthorisedByAsync(ByVal AuthorisedBy As Guid,
                                                    Optional ByVal IncludeDLRefundDependantsMask As Integer = 0,
                                                    Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundModel))

    Dim cDLRefundModelListReply As ServerModelListReplyContext(Of DLRefundModel)

    cDLRefundModelListReply = Await New DLRefundProxy(Me.UseMaster, False).GetDLRefundModelListByAuthorisedByAsync(AuthorisedBy, IncludeDLRefundDependantsMask)
    Await Me.LoadListAsync(cDLRefundModelListReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return cDLRefundModelListReply

  End Function

  ''' <summary>
  ''' Works like GetItemsByDebtorAsync, with the server query keyed on CreatedBy.
  ''' </summary>
  Public Async Function GetItemsByCreatedByAsync(ByVal CreatedBy As Guid,
                                                 Optional ByVal IncludeDLRefundDependantsMask As Integer = 0,
                                                 Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundModel))

    Dim cDLRefundModelListReply As ServerModelListReplyContext(Of DLRefundModel)

    cDLRefundModelListReply = Await New DLRefundProxy(Me.UseMaster, False).GetDLRefundModelListByCreatedByAsync(CreatedBy, IncludeDLRefundDependantsMask)
    Await Me.LoadListAsync(cDLRefundModelListReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return cDLRefundModelListReply

  End Function

  ''' <summary>
  ''' Shared by the paged and keyed Get methods; only successful replies change the list.
  ''' </summary>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of DLRefundModel),
                                       Optional ByVal ClearList As Boolean = True) As Task

    ' On failure the method returns without clearing or notifying, and the callers still hand the
    ' failed reply back to their own caller.
    If ServerReply.Success = False Then Return

    If ClearList = True Then Me.VmList.Clear()

    For Each cDLRefundModel In ServerReply.ModelList
      Await New DLRefundViewModel(Me, True, cDLRefundModel, Nothing, False).InitialiseDataloadAsync()
    Next

    Me.RaisePropertyChanged("VmList")
    Me.RaisePropertyChanged("VmFilteredList")

  End Function

  ''' <summary>
  ''' Merges refund models that arrive as dependants of a parent record, matching them on TransID. A
  ''' matching view model has its ItemModel replaced in place; otherwise a new view model is
  ''' created. No clearing takes place, so existing unmatched items stay.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of DLRefundModel)) As Task

    For Each cDLRefundModel In ItemList
      Dim cDLRefundViewModel As DLRefundViewModel = Me.VmList.Where(Function(a) a.TransID = cDLRefundModel.TransID).FirstOrDefault
      If cDLRefundViewModel Is Nothing Then
        cDLRefundViewModel = New DLRefundViewModel(Me, True, cDLRefundModel, Nothing, False)
      Else
        cDLRefundViewModel.ItemModel = cDLRefundModel
      End If
      ' Both branches initialise the view model and then load its linked tables, so a replaced
      ' model is refreshed the same way as a new one.
      Await cDLRefundViewModel.InitialiseDataloadAsync()
      Await cDLRefundViewModel.GetLinkedTablesAsync()
    Next

  End Function

#End Region 'Load Methods

End Class
