' Holds a list of invoice view models for a contact-ledger screen and fills it from the invoice
' data proxy in two ways. The lookup methods wrap lightweight lookup models in
' LKDLInvoiceViewModel, while the GetItem, GetList and GetItemsBy methods build view models from
' full DLInvoiceModel records through LoadListAsync. Every view model is constructed with this
' collection as its first argument and then awaited through InitialiseDataloadAsync before the
' next one is built. Edits travel back through UpdateListAsync, which sends only the models
' needing an update and then lets IncrementUpdateStages bump the root's UpdateStages counter.
' Shared state is VmList, UseMaster (passed to every proxy) and IsDependancyViewModel (decides
' whether lookups load).
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Each loader below builds its own DLInvoiceProxy with this collection's UseMaster, so one
''' collection's choice of data source carries to every call it makes.
''' </summary>
Public Class DLInvoiceViewModelCollection
  Inherits ContactLedgerViewModelCollection

#Region "Constructors"
  ''' <summary>
  ''' IsDependancyViewModel defaults to True, and while it is True the GetItemAsync and GetItemsBy
  ''' methods skip calling LoadLookupsAsync.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)

    MyBase.New(RootViewModel, ParentViewModel, IsDependancyViewModel)

  End Sub
#End Region

#Region "Properties"
  ''' <summary>
  ''' Each column-label property tries UserGetLabelDsc first and uses its text only when it returns
  ''' True; otherwise the language string for the same key is used, with the second argument as the
  ''' default text.
  ''' </summary>
  Public ReadOnly Property AcademicYear_ColLabel As String
    Get
      Dim LabelText As String = ""
      If Not UserGetLabelDsc("AcademicYear", LabelText) Then
        LabelText = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
      End If
      Return LabelText
    End Get
  End Property

  Public ReadOnly Property AcademicYearTerm_ColLabel As String
    Get
      Dim LabelText As String = ""
      If Not UserGetLabelDsc("AcademicYearTerm", LabelText) Then
        LabelText = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
      End If
      Return LabelText
    End Get
  End Property

  Public ReadOnly Property CreatedBy_ColLabel As String
    Get
      Dim LabelText As String = ""
      If Not UserGetLabelDsc("CreatedBy", LabelText) Then
        LabelText = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
      End If
      Return LabelText
    End Get
  End Property

  Public ReadOnly Property Debtor_ColLabel As String
    Get
      Dim LabelText As String = ""
      If Not UserGetLabelDsc("Debtor", LabelText) Then
        LabelText = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If
      Return LabelText
    End Get
  End Property

  ''' <summary>
  ''' The key string appears twice in each getter, once for the user label and once for the language
  ''' string, so a renamed key must change both calls together.
  ''' </summary>
  Public ReadOnly Property ExportedDate_ColLabel As String
    Get
      Dim LabelText As String = ""
      If Not UserGetLabelDsc("ExportedDate", LabelText) Then
        LabelText = XperiosLanguage.GetLanguageString("ExportedDate", "Exported Date")
      End If
      Return LabelText
    End Get
  End Property

  Public ReadOnly Property InvoiceHeading_ColLabel As String
    Get
      Dim LabelText As String = ""
      If Not UserGetLabelDsc("InvoiceHeading", LabelText) Then
        LabelText = XperiosLanguage.GetLanguageString("InvoiceHeading", "Invoice Heading")
      End If
      Return LabelText
    End Get
  End Property

  Public ReadOnly Property InvoiceType_ColLabel As String
    Get
      Dim LabelText As String = ""
      If Not UserGetLabelDsc("InvoiceType", LabelText) Then
        LabelText = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
      End If
      Return LabelText
    End Get
  End Property

  Public ReadOnly Property OrderNo_ColLabel As String
    Get
      Dim LabelText As String = ""
      If Not UserGetLabelDsc("OrderNo", LabelText) Then
        LabelText = XperiosLanguage.GetLanguageString("OrderNo", "Order No")
      End If
      Return LabelText
    End Get
  End Property

  Public ReadOnly Property PaymentSchedule_ColLabel As String
    Get
      Dim LabelText As String = ""
      If Not UserGetLabelDsc("PaymentSchedule", LabelText) Then
        LabelText = XperiosLanguage.GetLanguageString("PaymentSchedule", "Payment Schedule")
      End If
      Return LabelText
    End Get
  End Property

  Public ReadOnly Property Tags_ColLabel As String
    Get
      Dim LabelText As String = ""
      If Not UserGetLabelDsc("Tags", LabelText) Then
        LabelText = XperiosLanguage.GetLanguageString("Tags", "Tags")
      End If
      Return LabelText
    End Get
  End Property

  Public ReadOnly Property TransID_ColLabel As String
    Get
      Dim LabelText As String = ""
      If Not UserGetLabelDsc("TransID", LabelText) Then
        LabelText = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
      End If
      Return LabelText
    End Get
  End Property
#End Region

#Region "Update Methods"
  ''' <summary>
  ''' Adds at most one stage per call: the root's UpdateStages counter rises by one when any listed
  ''' item still reports an add, change or delete, and nothing happens when there is no root view
  ''' model.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If Me.RootViewModel IsNot Nothing Then
      ' Items whose ItemModelBase is Nothing are ignored; one changed invoice or fifty both give a
      ' count above zero and thus the same single increment.
      If (From x In Me.VmList
          Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count() > 0 Then
        Me.RootViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  ''' <summary>
  ''' The pending invoice models go to the server in one proxy call, which accepts their changes
  ''' once the server succeeds.
  ''' </summary>
  Public Overrides Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AddAndUpdateChanges) As Task(Of ServerReplyContext)
    ' Only models that report IsUpdateRequired for the requested ObjectStateAction are collected
    ' and cast to DLInvoiceModel; with the default AddAndUpdateChanges, an untouched invoice is
    ' left out.
    Dim ModelList As New List(Of DLInvoiceModel)(From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select CType(x.ItemModelBase, DLInvoiceModel))
    ' The proxy is called even when ModelList is empty, and its reply is returned unchanged
    ' whether it succeeded or failed.
    Dim UpdateReply As ServerReplyContext = Await New DLInvoiceProxy(UseMaster).UpdateDLInvoiceModelListAsync(ModelList)
    ' Runs after the server call has returned, so the pending-change check sees the flags as the
    ' update left them rather than as they were before sending.
    IncrementUpdateStages()
    Return UpdateReply
  End Function

  ''' <summary>
  ''' Applies no filter; every item in VmList is returned, sorted ascending by TransDate, and items
  ''' with equal dates keep their list order because the query sort is stable.
  ''' </summary>
  Public Overrides Function GetFilteredList() As IEnumerable(Of IContactLedgerViewModel)

    Return (From i In Me.VmList
            Order By i.TransDate)

  End Function
#End Region

#Region "Lookup Data"

  ''' <summary>
  ''' Fetches one lookup record by ID, wraps it in a new invoice view model, initialises it and
  ''' makes it the current list item; the list is not cleared first.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of DLInvoiceViewModel))
    Dim ServerReply As New ServerObjectReplyContext(Of DLInvoiceViewModel)
    Using DataProxy = New DLInvoiceProxy(Me.UseMaster)
      Dim ProxyResponse = Await DataProxy.DLInvoiceLookupItemAsync(ID)
      ' On failure the error context is copied into the reply and the method returns before any
      ' view model is built or the current item changes.
      If ProxyResponse.Success = False Then
        ServerReply.SetError(ProxyResponse.ErrorContext)
        Return ServerReply
      End If
      Dim LKDLInvoice = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = ProxyResponse.Model}

      ' The full model argument is Nothing here; the invoice data comes only from the lookup
      ' wrapper in the fourth argument.
      Dim vm = New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoice)
      Await vm.InitialiseDataloadAsync()
      ServerReply.ReplyObject = vm
      ' The current item is set only after initialisation has finished, so whatever reacts to the
      ' current-item change sees a loaded view model.
      Await Me.SetCurrentListItemAsync(vm)
    End Using
    Return ServerReply
  End Function

  ''' <summary>
  ''' Loads lookup records matching Predicate and then refreshes the collection while keeping the
  ''' current record.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is cleared before the server call, so with ClearList True a failed lookup leaves
    ' VmList empty and the failure reply is returned.
    If ClearList = True Then Me.VmList.Clear()
    Using DataProxy = New DLInvoiceProxy(Me.UseMaster)

      Dim serverReply = Await DataProxy.DLInvoiceLookupAsync(Predicate)
      If serverReply.Success = False Then Return serverReply.ToServerReplyContext

      ' The loop adds nothing to VmList itself; each view model receives this collection and True
      ' when constructed, and that is the only link made here.
      For Each LookupItem In serverReply.ModelList
        Dim LKDLInvoice = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = LookupItem}
        Dim DLInvoiceVM = New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoice)
        Await DLInvoiceVM.InitialiseDataloadAsync()
      Next
      ' Among the lookup methods, only this one calls RefreshCollectionList after loading.
      Me.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)
      Return New ServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Lookup by academic year; ClearList defaults to True, so a plain call replaces the list, and on
  ''' failure the list stays as cleared.
  ''' </summary>
  Public Async Function GetLookupByAcademicYearAsync(ByVal AcademicYear As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using DataProxy = New DLInvoiceProxy(Me.UseMaster)

      Dim serverReply = Await DataProxy.DLInvoiceLookupByAcademicYearAsync(AcademicYear)
      If serverReply.Success = False Then Return serverReply.ToServerReplyContext

      For Each LookupItem In serverReply.ModelList
        ' The duplicate check runs only when appending. Example: VmList holds an invoice whose
        ' TransID is G and the server returns items with ID G and H; G is skipped and only H gets
        ' a new view model. The lookup ID is compared with the view model's TransID.
        If ClearList = False AndAlso (Me.VmList.Any(Function(x As DLInvoiceViewModel) x.ItemModel.TransID = LookupItem.ID)) = True Then Continue For
        Dim LKDLInvoice = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = LookupItem}
        Dim DLInvoiceVM = New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoice)
        Await DLInvoiceVM.InitialiseDataloadAsync()
      Next
      Return New ServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Same load as the academic-year lookup but keyed on an academic year term, including the
  ''' TransID duplicate skip when ClearList is False.
  ''' </summary>
  Public Async Function GetLookupByAcademicYearTermAsync(ByVal AcademicYearTerm As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using DataProxy = New DLInvoiceProxy(Me.UseMaster)

      Dim serverReply = Await DataProxy.DLInvoiceLookupByAcademicYearTermAsync(AcademicYearTerm)
      If serverReply.Success = False Then Return serverReply.ToServerReplyContext

      For Each LookupItem In serverReply.ModelList
        If ClearList = False AndAlso (Me.VmList.Any(Function(x As DLInvoiceViewModel) x.ItemModel.TransID = LookupItem.ID)) = True Then Continue For
        Dim LKDLInvoice = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = LookupItem}
        Dim DLInvoiceVM = New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoice)
        Await DLInvoiceVM.InitialiseDataloadAsync()
      Next
      Return New ServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Keyed on the debtor; appending with ClearList False skips lookup items whose ID already
  ''' matches a listed TransID.
  ''' </summary>
  Public Async Function GetLookupByDebtorAsync(ByVal Debtor As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using DataProxy = New DLInvoiceProxy(Me.UseMaster)

      Dim serverReply = Await DataProxy.DLInvoiceLookupByDebtorAsync(Debtor)
      If serverReply.Success = False Then Return serverReply.ToServerReplyContext

      For Each LookupItem In serverReply.ModelList
        If ClearList = False AndAlso (Me.VmList.Any(Function(x As DLInvoiceViewModel) x.ItemModel.TransID = LookupItem.ID)) = True Then Continue For
        Dim LKDLInvoice = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = LookupItem}
        Dim DLInvoiceVM = New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoice)
        Await DLInvoiceVM.InitialiseDataloadAsync()
      Next
      Return New ServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Keyed on the payment schedule, with the same clear-or-append rule and duplicate skip as the
  ''' other single-key lookups.
  ''' </summary>
  Public Async Function GetLookupByPaymentScheduleAsync(ByVal PaymentSchedule As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using DataProxy = New DLInvoiceProxy(Me.UseMaster)

      Dim serverReply = Await DataProxy.DLInvoiceLookupByPaymentScheduleAsync(PaymentSchedule)
      If serverReply.Success = False Then Return serverReply.ToServerReplyContext

      For Each LookupItem In serverReply.ModelList
        If ClearList = False AndAlso (Me.VmList.Any(Function(x As DLInvoiceViewModel) x.ItemModel.TransID = LookupItem.ID)) = True Then Continue For
        Dim LKDLInvoice = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = LookupItem}
        Dim DLInvoiceVM = New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoice)
        Await DLInvoiceVM.InitialiseDataloadAsync()
      Next
      Return New ServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Keyed on the creating user, with the same clear-or-append rule and duplicate skip.
  ''' </summary>
  Public Async Function GetLookupByCreatedByAsync(ByVal CreatedBy As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using DataProxy = New DLInvoiceProxy(Me.UseMaster)

      Dim serverReply = Await DataProxy.DLInvoiceLookupByCreatedByAsync(CreatedBy)
      If serverReply.Success = False Then Return serverReply.ToServerReplyContext

      For Each LookupItem In serverReply.ModelList
        If ClearList = False AndAlso (Me.VmList.Any(Function(x As DLInvoiceViewModel) x.ItemModel.TransID = LookupItem.ID)) = True Then Continue For
        Dim LKDLInvoice = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = LookupItem}
        Dim DLInvoiceVM = New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoice)
        Await DLInvoiceVM.InitialiseDataloadAsync()
      Next
      Return New ServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Unlike the academic-year, term, debtor, schedule and creator lookups, this one has no TransID
  ''' check, so with ClearList False every returned item gets a new view model even if one is
  ''' already listed.
  ''' </summary>
  Public Async Function GetLookupByTransIDDebtorAsync(ByVal TransID As System.Guid, ByVal Debtor As System.Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using DataProxy = New DLInvoiceProxy(Me.UseMaster)

      Dim serverReply = Await DataProxy.DLInvoiceLookupByTransIDDebtorAsync(TransID, Debtor)
      If serverReply.Success = False Then Return serverReply.ToServerReplyContext

      For Each LookupItem In serverReply.ModelList
        Dim LKDLInvoice = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = LookupItem}
        Dim DLInvoiceVM = New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoice)
        Await DLInvoiceVM.InitialiseDataloadAsync()
      Next
      Return New ServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Status text is passed to the proxy as given, and, as with the TransID-and-debtor lookup,
  ''' returned items are appended without a duplicate check.
  ''' </summary>
  Public Async Function GetLookupByStatusAsync(ByVal Status As String, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using DataProxy = New DLInvoiceProxy(Me.UseMaster)

      Dim serverReply = Await DataProxy.DLInvoiceLookupByStatusAsync(Status)
      If serverReply.Success = False Then Return serverReply.ToServerReplyContext

      For Each LookupItem In serverReply.ModelList
        Dim LKDLInvoice = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = LookupItem}
        Dim DLInvoiceVM = New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoice)
        Await DLInvoiceVM.InitialiseDataloadAsync()
      Next
      Return New ServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Three keys are sent together; InvoiceType travels as a single Byte, and returned items are
  ''' added without a duplicate check.
  ''' </summary>
  Public Async Function GetLookupByDebtorAcademicYearInvoiceTypeAsync(ByVal Debtor As System.Guid, ByVal AcademicYear As System.Guid, ByVal InvoiceType As System.Byte, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using DataProxy = New DLInvoiceProxy(Me.UseMaster)

      Dim serverReply = Await DataProxy.DLInvoiceLookupByDebtorAcademicYearInvoiceTypeAsync(Debtor, AcademicYear, InvoiceType)
      If serverReply.Success = False Then Return serverReply.ToServerReplyContext

      For Each LookupItem In serverReply.ModelList
        Dim LKDLInvoice = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = LookupItem}
        Dim DLInvoiceVM = New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoice)
        Await DLInvoiceVM.InitialiseDataloadAsync()
      Next
      Return New ServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Debtor and invoice type lookup; it follows the same clear, fetch and wrap steps as the
  ''' three-key version above, with no duplicate check.
  ''' </summary>
  Public Async Function GetLookupByDebtorInvoiceTypeAsync(ByVal Debtor As System.Guid, ByVal InvoiceType As System.Byte, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()
    Using DataProxy = New DLInvoiceProxy(Me.UseMaster)

      Dim serverReply = Await DataProxy.DLInvoiceLookupByDebtorInvoiceTypeAsync(Debtor, InvoiceType)
      If serverReply.Success = False Then Return serverReply.ToServerReplyContext

      For Each LookupItem In serverReply.ModelList
        Dim LKDLInvoice = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = LookupItem}
        Dim DLInvoiceVM = New DLInvoiceViewModel(Me, True, Nothing, LKDLInvoice)
        Await DLInvoiceVM.InitialiseDataloadAsync()
      Next
      Return New ServerReplyContext
    End Using
  End Function

#End Region

#Region "Get Data"
  ''' <summary>
  ''' Values start at 1, so the default value 0 of an unset variable of this type names no member.
  ''' </summary>
  Public Enum PaymentScheduleAllocationEnum
    AllocateFromStartOfList = 1
    AllocateFromEndOfList = 2
    AllocateAcrossList = 3
  End Enum

  ''' <summary>
  ''' Calculate is 0, so an unset variable of this type reads as Calculate.
  ''' </summary>
  Public Enum ScheduleActionEnum
    Calculate = 0
    ExtendNoOfPayments = 1
    ReduceNoOfPayments = 2
    ChangeToMonthlyPayments = 3
    ChangeToTermlyPayments = 4
    EvenOutPaymentSchedule = 5
  End Enum

  ''' <summary>
  ''' Loads one full invoice by ID, with the dependants chosen by the flag passed to the server, and
  ''' replaces the list with that single view model.
  ''' </summary>
  Public Async Function GetItemAsync(ByVal ID As Guid, ByVal DLInvoiceDependantsFlag As DLInvoiceDependantEnum) As Task(Of ServerReplyContext)
    Dim ServerReply As ServerModelReplyContext(Of DLInvoiceModel)
    Dim DataProxy = New DLInvoiceProxy(Me.UseMaster)
    ServerReply = Await DataProxy.GetDLInvoiceModelAsync(ID, DLInvoiceDependantsFlag)
    ' If the call fails or returns no model, the list, lookups and notifications are left
    ' untouched and the reply is returned as is.
    If ServerReply.Success = True AndAlso ServerReply.Model IsNot Nothing Then
      ' The clear happens only after a successful fetch, so an existing list survives a failed
      ' reload.
      Me.VmList.Clear()
      Dim NewVM = New DLInvoiceViewModel(Me, True, ServerReply.Model)
      Await NewVM.InitialiseDataloadAsync()

      ' DLInvoiceDependantsFlag is a bit mask. Invoice lines are loaded only when the
      ' DLInvoiceLineModel bit is set, e.g. a flag with only other bits set loads the header alone.
      If (DLInvoiceDependantsFlag And DLInvoiceDependantEnum.DLInvoiceLineModel) <> 0 Then
        Await NewVM.DLInvoiceLineViewModelCollection.LoadDependantListAsync(ServerReply.Model.DLInvoiceLineModels)
      End If

      ' Lookups load only for a collection that is not a dependency, and the outcome is kept in
      ' LookupsLoaded.
      If Me.IsDependancyViewModel = False Then
        Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
      End If
      ' Both the raw list and the filtered view are announced, so anything bound to either
      ' refreshes after the replacement.
      Me.RaisePropertyChanged(NameOf(Me.VmList))
      Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))
    End If

    Return ServerReply
  End Function

  ''' <summary>
  ''' Fetches one page of invoices, including archived ones when the shared IncludeArchive setting
  ''' says so, and does not load lookups.
  ''' </summary>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
    Dim ServerReply As ServerModelListReplyContext(Of DLInvoiceModel)
    Using DataProxy = New DLInvoiceProxy(Me.UseMaster)
      ServerReply = Await DataProxy.GetDLInvoiceModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      ' Offset = 0 acts as ClearList. Example: Offset 0 with Take 50 replaces the list with the
      ' first page, and a later call with Offset 50 appends the next fifty.
      Await Me.LoadListAsync(ServerReply, Offset = 0)
    End Using
    Return ServerReply.ToServerReplyContext
  End Function

  ''' <summary>
  ''' Full-model fetch by academic year; the dependants mask goes straight to the server, and
  ''' ClearList defaults to False, so a plain call appends to the list, unlike the lookup methods.
  ''' </summary>
  Public Async Function GetItemsByAcademicYearAsync(ByVal AcademicYear As Guid, Optional IncludeDLInvoiceDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
    Dim ServerReply As ServerModelListReplyContext(Of DLInvoiceModel)
    Dim DataProxy = New DLInvoiceProxy(Me.UseMaster)
    ServerReply = Await DataProxy.GetDLInvoiceModelListByAcademicYearAsync(AcademicYear, IncludeDLInvoiceDependantsMask)
    ' LoadListAsync ignores a failed reply, so on failure the list is kept, but lookups below are
    ' still loaded for a non-dependency collection.
    Await Me.LoadListAsync(ServerReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' Same fetch, load and lookup steps as the academic-year version, keyed on the term.
  ''' </summary>
  Public Async Function GetItemsByAcademicYearTermAsync(ByVal AcademicYearTerm As Guid, Optional IncludeDLInvoiceDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
    Dim ServerReply As ServerModelListReplyContext(Of DLInvoiceModel)
    Dim DataProxy = New DLInvoiceProxy(Me.UseMaster)
    ServerReply = Await DataProxy.GetDLInvoiceModelListByAcademicYearTermAsync(AcademicYearTerm, IncludeDLInvoiceDependantsMask)
    Await Me.LoadListAsync(ServerReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' Keyed on the debtor; no duplicate check is made, so appending the same debtor twice can list
  ''' an invoice twice.
  ''' </summary>
  Public Async Function GetItemsByDebtorAsync(ByVal Debtor As Guid, Optional IncludeDLInvoiceDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
    Dim ServerReply As ServerModelListReplyContext(Of DLInvoiceModel)
    Dim DataProxy = New DLInvoiceProxy(Me.UseMaster)
    ServerReply = Await DataProxy.GetDLInvoiceModelListByDebtorAsync(Debtor, IncludeDLInvoiceDependantsMask)
    Await Me.LoadListAsync(ServerReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' Keyed on the payment schedule, using the same append-by-default loading.
  ''' </summary>
  Public Async Function GetItemsByPaymentScheduleAsync(ByVal PaymentSchedule As Guid, Optional IncludeDLInvoiceDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
    Dim ServerReply As ServerModelListReplyContext(Of DLInvoiceModel)
    Dim DataProxy = New DLInvoiceProxy(Me.UseMaster)
    ServerReply = Await DataProxy.GetDLInvoiceModelListByPaymentScheduleAsync(PaymentSchedule, IncludeDLInvoiceDependantsMask)
    Await Me.LoadListAsync(ServerReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' Keyed on the creating user, using the same append-by-default loading.
  ''' </summary>
  Public Async Function GetItemsByCreatedByAsync(ByVal CreatedBy As Guid, Optional IncludeDLInvoiceDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
    Dim ServerReply As ServerModelListReplyContext(Of DLInvoiceModel)
    Dim DataProxy = New DLInvoiceProxy(Me.UseMaster)
    ServerReply = Await DataProxy.GetDLInvoiceModelListByCreatedByAsync(CreatedBy, IncludeDLInvoiceDependantsMask)
    Await Me.LoadListAsync(ServerReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' Keyed on both the transaction ID and the debtor; the reply is returned whether or not it
  ''' succeeded.
  ''' </summary>
  Public Async Function GetItemsByTransIDDebtorAsync(ByVal TransID As Guid, ByVal Debtor As Guid, Optional IncludeDLInvoiceDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
    Dim ServerReply As ServerModelListReplyContext(Of DLInvoiceModel)
    Dim DataProxy = New DLInvoiceProxy(Me.UseMaster)
    ServerReply = Await DataProxy.GetDLInvoiceModelListByTransIDDebtorAsync(TransID, Debtor, IncludeDLInvoiceDependantsMask)
    Await Me.LoadListAsync(ServerReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' Status text is passed unchanged to the proxy along with the dependants mask.
  ''' </summary>
  Public Async Function GetItemsByStatusAsync(ByVal Status As String, Optional IncludeDLInvoiceDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
    Dim ServerReply As ServerModelListReplyContext(Of DLInvoiceModel)
    Dim DataProxy = New DLInvoiceProxy(Me.UseMaster)
    ServerReply = Await DataProxy.GetDLInvoiceModelListByStatusAsync(Status, IncludeDLInvoiceDependantsMask)
    Await Me.LoadListAsync(ServerReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' Three-key fetch with InvoiceType as a Byte, loaded with the same append-by-default rule.
  ''' </summary>
  Public Async Function GetItemsByDebtorAcademicYearInvoiceTypeAsync(ByVal Debtor As Guid, ByVal AcademicYear As Guid, ByVal InvoiceType As Byte, Optional IncludeDLInvoiceDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
    Dim ServerReply As ServerModelListReplyContext(Of DLInvoiceModel)
    Dim DataProxy = New DLInvoiceProxy(Me.UseMaster)
    ServerReply = Await DataProxy.GetDLInvoiceModelListByDebtorAcademicYearInvoiceTypeAsync(Debtor, AcademicYear, InvoiceType, IncludeDLInvoiceDependantsMask)
    Await Me.LoadListAsync(ServerReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' Two-key debtor and invoice type fetch, using the same load and lookup steps as the three-key
  ''' version.
  ''' </summary>
  Public Async Function GetItemsByDebtorInvoiceTypeAsync(ByVal Debtor As Guid, ByVal InvoiceType As Byte, Optional IncludeDLInvoiceDependantsMask As Integer = 0, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLInvoiceModel))
    Dim ServerReply As ServerModelListReplyContext(Of DLInvoiceModel)
    Dim DataProxy = New DLInvoiceProxy(Me.UseMaster)
    ServerReply = Await DataProxy.GetDLInvoiceModelListByDebtorInvoiceTypeAsync(Debtor, InvoiceType, IncludeDLInvoiceDependantsMask)
    Await Me.LoadListAsync(ServerReply, ClearList)
    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await MyBase.LoadLookupsAsync()
    End If
    Return ServerReply
  End Function

  ''' <summary>
  ''' Shadows the base LoadListAsync for typed invoice replies; every GetItemsBy method and
  ''' GetListAsync passes its reply through here.
  ''' </summary>
  Private Shadows Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of DLInvoiceModel), Optional ByVal ClearList As Boolean = True) As Task

    ' Only a successful reply changes anything; a failed one neither clears the list nor raises
    ' change notifications.
    If ServerReply.Success = True Then
      If ClearList = True Then Me.VmList.Clear()
      For Each item In ServerReply.ModelList
        Dim vm As New DLInvoiceViewModel(Me, True, item)
        Await vm.InitialiseDataloadAsync()
      Next
      Me.RaisePropertyChanged(NameOf(Me.VmList))
      Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))
    End If
  End Function
#End Region

#Region "Load Dependent Lists"
  ''' <summary>
  ''' Merges a list of invoice models into the collection by TransID, updating matches and adding
  ''' the rest; view models absent from ItemList stay, and no change notification is raised.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of DLInvoiceModel)) As Task
    For Each item In ItemList
      ' Matching uses TransID, so two models with the same TransID in ItemList end up on the same
      ' view model, the later one's model replacing the earlier.
      Dim vm As DLInvoiceViewModel = Me.VmList.Where(Function(i As DLInvoiceViewModel) i.ItemModel.TransID = item.TransID).FirstOrDefault
      If vm Is Nothing Then
        vm = New DLInvoiceViewModel(Me, True, item)
      Else
        ' An existing view model keeps its identity and only has its model swapped, so anything
        ' already holding that view model sees the new data.
        vm.ItemModel = item
      End If
      Await vm.InitialiseDataloadAsync
      ' Linked tables are fetched after initialisation for both new and updated view models, one
      ' invoice at a time in list order.
      Await vm.GetLinkedTablesAsync()
    Next
  End Function
#End Region

#Region "Initialisation Methods"

  ''' <summary>
  ''' Lookups are loaded before the base initialisation runs; the lookup result is discarded here
  ''' and only the base reply is returned.
  ''' </summary>
  Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
    Dim ServerReply As ServerReplyContext
    Await Me.LoadLookupsAsync()
    ServerReply = Await MyBase.InitialiseDataloadAsync()
    Return ServerReply
  End Function

#End Region

End Class
