' Holds a list of signup request view models. It fetches full signup request records, or their
' lighter lookup rows, through SignupRequestProxy and wraps each one in a SignupRequestViewModel
' whose parent is this collection. It also supplies column captions and the interest source and
' signup option dropdown lists. When the collection is a dependency of a parent view model, it
' reads those lists from the parent by property name instead of from its own fields.
' LoadLookupsAsync fills the lists once, guarded by LookupsLoaded, and the full-record loaders
' call it only when the collection owns its lookups. UpdateListAsync runs the per-item user code
' hooks around a bulk save, a sync push, an archive delete and a final accept-changes pass, and
' stops at the first failed reply.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
''' <summary>
''' Creates a View Model representation of a Signup Request List
''' </summary>
Partial Public Class SignupRequestViewModelCollection
    Inherits ListBaseViewModelCollection(Of SignupRequestViewModel)

    ''' <summary>
    ''' Default Constructor for a Signup Request List
    ''' </summary>
    ''' <param name="RootViewModel">The Root View Model for which all sub-Views will be sharing/recursively connected to in order to share resources.</param>
    ''' <param name="ParentViewModel">The item 1 level higher which created this ViewModel</param>
    ''' <param name="IsDependancyViewModel">Whether or not this ViewModel is controlling it's own settings (if it is the root), or if a parent object is controlling its full lifecycle</param>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        ' The root, parent and dependency flag are stored before InitialiseViewModel is called.
        ' Throughout this class IsDependancyViewModel decides whether lookup lists and lookup
        ' loading come from ParentViewModel or from this collection.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    '     Label Handling
    ' ------------------------------------

    Public ReadOnly Property BusinessName_ColLabel As String
        Get
            ' A user-defined label wins. UserGetLabelDsc fills tmpStr when it returns True, and
            ' only when it returns False is the language string fetched, with the second argument
            ' given as its default text. Every _ColLabel property below uses this same two-step
            ' pattern with its own field key.
            Dim tmpStr = ""
            If UserGetLabelDsc("BusinessName", tmpStr) = False Then
                tmpStr = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
            End If
            Return tmpStr
        End Get
    End Property
    Public ReadOnly Property ContactID_ColLabel As String
        Get
            Dim tmpStr = ""
            If UserGetLabelDsc("ContactID", tmpStr) = False Then
                tmpStr = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return tmpStr
        End Get
    End Property
    Public ReadOnly Property CustomerID_ColLabel As String
        Get
            Dim tmpStr = ""
            If UserGetLabelDsc("CustomerID", tmpStr) = False Then
                tmpStr = XperiosLanguage.GetLanguageString("CustomerID", "Customer ID")
            End If
            Return tmpStr
        End Get
    End Property
    Public ReadOnly Property InterestSource_ColLabel As String
        Get
            Dim tmpStr = ""
            If UserGetLabelDsc("InterestSource", tmpStr) = False Then
                tmpStr = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return tmpStr
        End Get
    End Property
    Public ReadOnly Property RequestDate_ColLabel As String
        Get
            Dim tmpStr = ""
            If UserGetLabelDsc("RequestDate", tmpStr) = False Then
                tmpStr = XperiosLanguage.GetLanguageString("RequestDate", "Request Date")
            End If
            Return tmpStr
        End Get
    End Property
    Public ReadOnly Property SignupOption_ColLabel As String
        Get
            Dim tmpStr = ""
            If UserGetLabelDsc("SignupOption", tmpStr) = False Then
                tmpStr = XperiosLanguage.GetLanguageString("SignupOption", "Signup Option")
            End If
            Return tmpStr
        End Get
    End Property
    Public ReadOnly Property SignupRequest_ColLabel As String
        Get
            Dim tmpStr = ""
            ' This key is the record's own ID field, SignupRequest, which is the value used
            ' elsewhere in this class to match view models to records.
            If UserGetLabelDsc("SignupRequest", tmpStr) = False Then
                tmpStr = XperiosLanguage.GetLanguageString("SignupRequest", "Signup Request")
            End If
            Return tmpStr
        End Get
    End Property


#Region " Update Stages - Progress "

    Public Sub IncrementUpdateStages()
        ' Without a root there is no counter to raise, so nothing happens.
        If RootViewModel Is Nothing Then Exit Sub
        ' Adds exactly one stage when at least one item has a pending add, change or delete,
        ' however many items are dirty. For example, three modified rows still add 1 and no dirty
        ' rows add 0. Items with no ItemModelBase are not counted.
        If VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted = True)).Count <> 0 Then
            RootViewModel.UpdateStages += 1
        End If
    End Sub

#End Region

#Region " Lookup Saving and Checking  "

#Region " LookupItem - Interest Source - DROPDOWN "


    ''' <summary>
    ''' ReadWrite Property allowing for a managed list to be passed into the Rule Target (For Save Rule eventually)
    ''' </summary>
    Public Property InterestSourceLK As List(Of LKInterestSourceViewModel)
        Get
            ' A dependency collection asks the parent for its property named InterestSourceLK. The
            ' setter still writes the local field, which only the non-dependency branch returns.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("InterestSourceLK")
            Else
                Return m_InterestSourceLK
            End If
        End Get
        Set(ByVal value As List(Of LKInterestSourceViewModel))
            m_InterestSourceLK = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the interest source rows for a collection that owns its lookups; LoadLookupsAsync
    ''' assigns it through the property.
    ''' </summary>
    Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)

    ''' <summary>
    ''' ReadOnly Property populating the available items from the Lookup List as a linq query (removing items not matching the savable AllowOverride Determinations
    ''' </summary>
    Public ReadOnly Property AvailableInterestSourceLK() As List(Of LKInterestSourceViewModel)
        Get
            If IsDependancyViewModel Then
                ' In dependency mode the parent's already filtered list is returned by name.
                ' Otherwise FilterLookup is applied to InterestSourceLK under the InterestSource
                ' field key.
                Return ParentViewModel.GetValue(Of List(Of LKInterestSourceViewModel))("AvailableInterestSourceLK")
            Else
                Return FilterLookup(Of LKInterestSourceViewModel)("InterestSource", InterestSourceLK)
            End If
        End Get
    End Property
#End Region

#Region " LookupItem - Signup Option - DROPDOWN "


    ''' <summary>
    ''' ReadWrite Property allowing for a managed list to be passed into the Rule Target (For Save Rule eventually)
    ''' </summary>
    Public Property SignupOptionLK As List(Of LKSignupOptionViewModel)
        Get
            ' Same split as InterestSourceLK: a dependency collection reads the parent's
            ' SignupOptionLK, and the local field serves only a collection that owns its lookups.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSignupOptionViewModel))("SignupOptionLK")
            Else
                Return m_SignupOptionLK
            End If
        End Get
        Set(ByVal value As List(Of LKSignupOptionViewModel))
            m_SignupOptionLK = value
        End Set
    End Property
    ''' <summary>
    ''' Signup option rows for a collection that owns its lookups; filled by LoadLookupsAsync.
    ''' </summary>
    Private m_SignupOptionLK As List(Of LKSignupOptionViewModel)

    ''' <summary>
    ''' ReadOnly Property populating the available items from the Lookup List as a linq query (removing items not matching the savable AllowOverride Determinations
    ''' </summary>
    Public ReadOnly Property AvailableSignupOptionLK() As List(Of LKSignupOptionViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSignupOptionViewModel))("AvailableSignupOptionLK")
            Else
                ' FilterLookup runs under the SignupOption field key over the locally held list.
                Return FilterLookup(Of LKSignupOptionViewModel)("SignupOption", SignupOptionLK)
            End If
        End Get
    End Property
#End Region

#End Region

#Region " Get Item and Get List Functions"

#Region " Lookup Item Function "

    ''' <summary>
    ''' Creates and loads a new Lookup Item View Model linked to this collection
    ''' </summary>
    ''' <param name="ID">Signup Request ID to lookup</param>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of SignupRequestViewModel))
        ' The reply starts empty. It is returned at once with the proxy's error context and an
        ' empty message when the lookup fails; on success ReplyObject carries the new view model.
        Dim ServerReply As New ServerObjectReplyContext(Of SignupRequestViewModel)
        'Create Proxy
        Using DataProxy As New SignupRequestProxy(UseMaster, False)
            Dim LKServerReply = Await DataProxy.SignupRequestLookupItemAsync(ID)

            If LKServerReply.Success = False Then
                ServerReply.SetError(LKServerReply.ErrorContext, "")
                Return ServerReply
            Else
                ' The view model is built from the light lookup record only. The full model
                ' argument is Nothing, and the row is wrapped in a new LKSignupRequestViewModel.
                Dim NewVM As New SignupRequestViewModel(Me, True, Nothing, New LKSignupRequestViewModel() With {.LKSignupRequestModel = LKServerReply.Model}, False)
                ' The data load finishes before SetCurrentListItemAsync receives the item, so the
                ' current item is already loaded when it is set.
                Await NewVM.InitialiseDataloadAsync()

                ServerReply.ReplyObject = NewVM
                Await SetCurrentListItemAsync(NewVM)
            End If
        End Using

        Return ServerReply
    End Function

#End Region

#Region " Lookup List Function "

    ''' <summary>
    ''' Will synchronise the Lookups of a database table in accordance to how the lookup function is setup
    ''' </summary>
    ''' <param name="Predicate">Predicate for List of Lookup</param>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        'Create Proxy
        If ClearList Then
            ' Clearing happens before the proxy call, so a failed lookup still leaves the list
            ' empty.
            VmList.Clear()
        End If
        Using DataProxy As New SignupRequestProxy(UseMaster, False)

            ' Predicate is passed to the proxy unchanged, including the default empty string.
            Dim ServerReply = Await DataProxy.SignupRequestLookupAsync(Predicate)
            If ServerReply.Success Then
                For Each Item In ServerReply.ModelList
                    ' Each lookup row becomes a view model parented to this collection. Unlike the
                    ' keyed lookups below, no duplicate check is made, so calling with ClearList
                    ' False can add a second view model for a record already listed.
                    Await New SignupRequestViewModel(Me, True, Nothing, New LKSignupRequestViewModel() With {.LKSignupRequestModel = Item}, False).InitialiseDataloadAsync()
                Next
            Else
                ' A failure returns before RefreshCollectionList, so the refresh only follows a
                ' successful load.
                Return ServerReply.ToServerReplyContext
            End If
        End Using
        ' The refresh asks to keep the current record rather than move the selection.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByContactIDAsync(ByVal ContactID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        'Create Proxy
        If ClearList Then
            VmList.Clear()
        End If
        Using DataProxy As New SignupRequestProxy(UseMaster, False)

            Dim ServerReply = Await DataProxy.SignupRequestLookupByContactIDAsync(ContactID)
            If ServerReply.Success Then
                For Each Item In ServerReply.ModelList
                    ' When appending, rows whose SignupRequest ID is already in VmList are
                    ' skipped. For example, existing IDs {A, B} and a reply of {B, C} add only C.
                    ' With ClearList True the list was just emptied, so the check is
                    ' short-circuited.
                    If ClearList = False AndAlso VmList.Any(Function(x) x.SignupRequest = Item.SignupRequest) Then
                        Continue For
                    End If
                    Await New SignupRequestViewModel(Me, True, Nothing, New LKSignupRequestViewModel() With {.LKSignupRequestModel = Item}, False).InitialiseDataloadAsync()
                Next
                ' Unlike GetLookupListAsync, this keyed variant returns without calling
                ' RefreshCollectionList.
                Return New ServerReplyContext
            Else
                Return ServerReply.ToServerReplyContext
            End If
        End Using
    End Function
    ''' <summary>
    ''' Customer-keyed twin of GetLookupByContactIDAsync, with the same clear-first behaviour and
    ''' the same ID-based skip when appending.
    ''' </summary>
    Public Async Function GetLookupByCustomerIDAsync(ByVal CustomerID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        'Create Proxy
        If ClearList Then
            VmList.Clear()
        End If
        Using DataProxy As New SignupRequestProxy(UseMaster, False)

            Dim ServerReply = Await DataProxy.SignupRequestLookupByCustomerIDAsync(CustomerID)
            If ServerReply.Success Then
                For Each Item In ServerReply.ModelList
                    If ClearList = False AndAlso VmList.Any(Function(x) x.SignupRequest = Item.SignupRequest) Then
                        Continue For
                    End If
                    Await New SignupRequestViewModel(Me, True, Nothing, New LKSignupRequestViewModel() With {.LKSignupRequestModel = Item}, False).InitialiseDataloadAsync()
                Next
                Return New ServerReplyContext
            Else
                Return ServerReply.ToServerReplyContext
            End If
        End Using
    End Function
    ''' <summary>
    ''' Same flow keyed by interest source ID; the list is cleared before the call, so it is empty
    ''' on failure when ClearList is True.
    ''' </summary>
    Public Async Function GetLookupByInterestSourceAsync(ByVal InterestSource As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        'Create Proxy
        If ClearList Then
            VmList.Clear()
        End If
        Using DataProxy As New SignupRequestProxy(UseMaster, False)

            Dim ServerReply = Await DataProxy.SignupRequestLookupByInterestSourceAsync(InterestSource)
            If ServerReply.Success Then
                For Each Item In ServerReply.ModelList
                    If ClearList = False AndAlso VmList.Any(Function(x) x.SignupRequest = Item.SignupRequest) Then
                        Continue For
                    End If
                    Await New SignupRequestViewModel(Me, True, Nothing, New LKSignupRequestViewModel() With {.LKSignupRequestModel = Item}, False).InitialiseDataloadAsync()
                Next
                Return New ServerReplyContext
            Else
                Return ServerReply.ToServerReplyContext
            End If
        End Using
    End Function
    ''' <summary>
    ''' Same flow keyed by signup option ID, skipping existing SignupRequest IDs when appending.
    ''' </summary>
    Public Async Function GetLookupBySignupOptionAsync(ByVal SignupOption As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        'Create Proxy
        If ClearList Then
            VmList.Clear()
        End If
        Using DataProxy As New SignupRequestProxy(UseMaster, False)

            Dim ServerReply = Await DataProxy.SignupRequestLookupBySignupOptionAsync(SignupOption)
            If ServerReply.Success Then
                For Each Item In ServerReply.ModelList
                    If ClearList = False AndAlso VmList.Any(Function(x) x.SignupRequest = Item.SignupRequest) Then
                        Continue For
                    End If
                    Await New SignupRequestViewModel(Me, True, Nothing, New LKSignupRequestViewModel() With {.LKSignupRequestModel = Item}, False).InitialiseDataloadAsync()
                Next
                Return New ServerReplyContext
            Else
                Return ServerReply.ToServerReplyContext
            End If
        End Using
    End Function
#End Region

#Region " Item Function "

    ''' <summary>
    ''' Creates and loads a new Full Entry View Model linked to this collection
    ''' </summary>
    ''' <param name="ID">Signup Request ID to lookup</param>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        'Create Proxy
        Dim DataProxy As New SignupRequestProxy(UseMaster, False)

        ' This proxy call returns a full model, not a lookup row, so the resulting view model
        ' carries every field.
        Dim ServerReply = Await DataProxy.GetSignupRequestModelAsync(ID)

        ' The list is cleared only when a model actually came back, so a failed fetch or a missing
        ' record leaves the existing items in place.
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            VmList.Clear()
            ' Built from the full model with no lookup wrapper, so the lookup-refresh and sync
            ' steps in UpdateListAsync skip this item's LK branch.
            Await New SignupRequestViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync()

            If IsDependancyViewModel = False Then
                'Now Load Lookups
                Dim currentVm = Me
                ' Only a collection that owns its lookups loads them. A dependency collection
                ' reads them from its parent, so loading here would fill fields its getters never
                ' return.
                currentVm.LookupsLoaded = Await LoadLookupsAsync()
            End If

            ' Both list names are raised so that bindings to the plain and the filtered list
            ' re-read.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
        ' The raw proxy reply is returned, so a success with a Nothing model reaches the caller
        ' unchanged.
        Return ServerReply
    End Function

    '   Data Retrieval Functions
    ' -------------------------------

    ''' <summary>
    ''' Loads a certain number of records into the internal List of View Models
    ''' </summary>
    ''' <param name="Offset">The skip/offset from the start of the list of records (stay in sync with the ID order)</param>
    ''' <param name="Take">The number of records to return in a lookup</param>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        'Create Proxy
        Using DataProxy As New SignupRequestProxy(UseMaster, False)
            ' Whether archived records are included is taken from the shared XperiosViewModel
            ' setting, not from a parameter.
            Dim ServerReply = Await DataProxy.GetSignupRequestModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Offset = 0 is passed as ClearList. The first page replaces the list, and any later
            ' page, such as offset 50 with take 50, is appended after the rows already loaded.
            Await LoadListAsync(ServerReply, Offset = 0)

            Return ServerReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Unlike the lookup variants, ClearList defaults to False here, so results are appended, and
    ''' no check is made against items already in the list.
    ''' </summary>
    Public Async Function GetItemsByContactIDAsync(ByVal ContactID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SignupRequestModel))
        Dim DataProxy As New SignupRequestProxy(UseMaster, False)
        Dim ServerReply = Await DataProxy.GetSignupRequestModelListByContactIDAsync(ContactID)

        ' LoadListAsync does nothing on a failed reply. Lookups are still loaded afterwards, and
        ' the failed reply is returned to the caller.
        Await LoadListAsync(ServerReply, ClearList)
        If IsDependancyViewModel = False Then
            Dim currentVm = Me
            currentVm.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function
    ''' <summary>
    ''' Customer-keyed full-record loader; same append default and lookup loading as
    ''' GetItemsByContactIDAsync.
    ''' </summary>
    Public Async Function GetItemsByCustomerIDAsync(ByVal CustomerID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SignupRequestModel))
        Dim DataProxy As New SignupRequestProxy(UseMaster, False)
        Dim ServerReply = Await DataProxy.GetSignupRequestModelListByCustomerIDAsync(CustomerID)

        Await LoadListAsync(ServerReply, ClearList)
        If IsDependancyViewModel = False Then
            Dim currentVm = Me
            currentVm.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function
    ''' <summary>
    ''' Interest-source-keyed full-record loader with the same flow.
    ''' </summary>
    Public Async Function GetItemsByInterestSourceAsync(ByVal InterestSource As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SignupRequestModel))
        Dim DataProxy As New SignupRequestProxy(UseMaster, False)
        Dim ServerReply = Await DataProxy.GetSignupRequestModelListByInterestSourceAsync(InterestSource)

        Await LoadListAsync(ServerReply, ClearList)
        If IsDependancyViewModel = False Then
            Dim currentVm = Me
            currentVm.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function
    ''' <summary>
    ''' Signup-option-keyed full-record loader with the same flow.
    ''' </summary>
    Public Async Function GetItemsBySignupOptionAsync(ByVal SignupOption As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SignupRequestModel))
        Dim DataProxy As New SignupRequestProxy(UseMaster, False)
        Dim ServerReply = Await DataProxy.GetSignupRequestModelListBySignupOptionAsync(SignupOption)

        Await LoadListAsync(ServerReply, ClearList)
        If IsDependancyViewModel = False Then
            Dim currentVm = Me
            currentVm.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function

    '   Load Modules
    ' -------------------

    Private Overloads Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of SignupRequestModel), Optional ByVal ClearList As Boolean = True) As Task

        ' Nothing, including the clear, happens on a failed reply, so the current items survive an
        ' error.
        If ServerReply.Success Then
            If ClearList Then VmList.Clear()
            For Each Item In ServerReply.ModelList
                ' Each full model gets its own view model with no lookup wrapper, in the order the
                ' server returned them.
                Await New SignupRequestViewModel(Me, True, Item, Nothing, False).InitialiseDataloadAsync
            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

    End Function

    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of SignupRequestModel)) As Task
        ' Merges a model list passed in from outside into this collection by SignupRequest ID. An
        ' existing view model gets the new ItemModel and a missing one is created. Items in VmList
        ' that are absent from ItemList are left untouched.
        Dim LookupVM As SignupRequestViewModel
        For Each Item In ItemList
            LookupVM = VmList.Where(Function(x) x.SignupRequest = Item.SignupRequest).FirstOrDefault

            If LookupVM Is Nothing Then
                LookupVM = New SignupRequestViewModel(Me, True, Item, Nothing, False)
            Else
                ' We do this for dependancy records only (we pass in new model records for Linked ViewModels - becomes a dependancy item, and as it is only a VM, no change)
                LookupVM.ItemModel = Item
            End If

            ' For each item, the data load is awaited before GetLinkedTablesAsync, one item at a
            ' time, so a single list is processed sequentially rather than concurrently.
            Await LookupVM.InitialiseDataloadAsync
            Await LookupVM.GetLinkedTablesAsync
        Next
    End Function

#End Region

#End Region

    '   Save Process Functions
    ' -----------------

    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.Any) As Task(Of ServerReplyContext)
        ' Filled only in the sync step, and only for items whose lookup wrapper has
        ' ModifyProperties set. Added or modified items go here as fresh models, and deleted items
        ' add their ID to ArchivedList.
        Dim SignupRequestList As New List(Of SignupRequestModel)
        Dim ArchivedList As New List(Of Guid)

        Dim FullServerRes As New ServerReplyContext
        Dim ServerRes As ServerReplyContext

        Dim SaveProxy As New SignupRequestProxy(UseMaster, False)

        '  Run Before Update Process Logic Rule
        For Each Item In VmList
            ' The process-level hook runs for every item, dirty or not. The first failure aborts
            ' the whole save before anything is sent to the server.
            ServerRes = Await Item.BeforeUpdateProcessUserCodeAsync
            FullServerRes = ServerRes
            If FullServerRes.Success = False Then
                Return FullServerRes
            End If
        Next

        '  Run Standard Before Save Logic Rules
        For Each Item In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)))
            ' The item-level hook runs only for items that need an update for the given
            ' ObjectStateAction; the first failure again returns before saving.
            ServerRes = Await Item.BeforeUpdateUserCodeAsync
            FullServerRes = ServerRes
            If FullServerRes.Success = False Then
                Return FullServerRes
            End If
        Next

        '  Perform Database Save Actions
        Dim ModelList = (From SignupRequestViewModel In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))) Select SignupRequestViewModel.ItemModel).ToList

        ' When nothing needs saving, the save, sync, delete and after-update block is skipped, but
        ' the after-update process hooks below still run.
        If ModelList.Count > 0 Then
            ' All dirty models go to the server in one call, and any failure returns before the
            ' lookup refresh, sync or delete steps.
            ServerRes = Await SaveProxy.UpdateSignupRequestModelListAsync(ModelList)
            FullServerRes = ServerRes
            If FullServerRes.Success = False Then
                Return FullServerRes
            End If

            If FullServerRes.Success = True Then
                '  Now update the Lookup Items that are dependant
                For Each Item In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified))
                    '  Update Lookup LK Items
                    Dim LkRes = Await SaveProxy.SignupRequestLookupItemAsync(Item.SignupRequest)
                    ' The lookup row is fetched again after the save so the wrapper shows the
                    ' server's values. A failed or empty refetch is ignored and does not fail the
                    ' save.
                    If LkRes.Success AndAlso Item.LKSignupRequestViewModel IsNot Nothing AndAlso LkRes.Model IsNot Nothing Then
                        Item.LKSignupRequestViewModel.LKSignupRequestModel = LkRes.Model
                    End If
                Next
            End If

            '  Finally update any Items which are set to Sync Mode
            If FullServerRes.Success = True Then
                '  -------------------------------------------
                '  First run through replicated models
                '  -------------------------------------------

                For Each Item In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)))
                    ' Only items with a lookup wrapper whose ModifyProperties is set take part in
                    ' the sync step. An item loaded from a full model has no wrapper and is left
                    ' out.
                    If Item.LKSignupRequestViewModel IsNot Nothing AndAlso Item.LKSignupRequestViewModel.ModifyProperties Then
                        If Item.ItemModel.IsAddedOrModified Then
                            ' The sync copy carries just these seven fields, read from the view
                            ' model's current values.
                            Dim SignupRequestModelRecord As New SignupRequestModel With {
                                .SignupRequest = Item.SignupRequest,
                                .BusinessName = Item.BusinessName,
                                .InterestSource = Item.InterestSource,
                                .SignupOption = Item.SignupOption,
                                .RequestDate = Item.RequestDate,
                                .CustomerID = Item.CustomerID,
                                .ContactID = Item.ContactID
                            }
                            SignupRequestList.Add(SignupRequestModelRecord)
                            Continue For
                        ElseIf Item.ItemModelBase.IsDeleted Then
                            ArchivedList.Add(Item.SignupRequest)
                            Continue For
                        End If
                    End If
                Next

                ' The sync call is made only when there are rows, so an empty list makes no
                ' request.
                If SignupRequestList.Count > 0 Then
                    Dim SyncReply As ServerReplyContext
                    SyncReply = Await SaveProxy.UpdateSignupRequestListToSyncAsync(True, SignupRequestList)
                    FullServerRes = SyncReply
                    If FullServerRes.Success = False Then
                        Return FullServerRes
                    End If
                End If

            End If

            If FullServerRes.Success = True Then
                '  Now Run Delete List
                If ArchivedList.Count > 0 Then
                    Dim DeleteReply As ServerReplyContext
                    ' Archive IDs are sent only after a successful sync push, so a sync failure
                    ' returns before anything is deleted.
                    DeleteReply = Await SaveProxy.DeleteSignupRequestListToSyncAsync(True, ArchivedList)
                    FullServerRes = DeleteReply
                    If FullServerRes.Success = False Then
                        Return FullServerRes
                    End If
                End If
            End If

            If FullServerRes.Success = True Then
                '  -------------------------------------------
                '  Run post update process code
                '  -------------------------------------------
                '  Run After Update Logic Rule
                For Each Item In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted))
                    ' The after-update hook runs for items the save left flagged as added,
                    ' modified or deleted, and the first failure returns immediately.
                    ServerRes = Await Item.AfterUpdateUserCodeAsync
                    FullServerRes = ServerRes
                    If FullServerRes.Success = False Then
                        Return FullServerRes
                    End If
                Next

                ' Progress grows by one for each successful collection save, however many items it
                ' wrote.
                If Not RootViewModel Is Nothing Then RootViewModel.UpdateProgress += 1
            End If
        End If

        '  Run After Update Process Logic Rule
        For Each Item In VmList
            ' On the first failing hook, that item's Modified flag is cleared and the loop stops.
            ' The failed reply becomes the result, which also skips accepting changes below.
            ServerRes = Await Item.AfterUpdateProcessUserCodeAsync
            FullServerRes = ServerRes
            If FullServerRes.Success = False Then
                Item.Modified = False
                Exit For
            End If
        Next

        '  Accept Update Changes for Successful Objects
        If FullServerRes.Success = True Then
            ' ToList snapshots the items first because deleted ones are removed from VmList inside
            ' the loop. Removing them while enumerating the live query would break the
            ' enumeration.
            For Each Item In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))).ToList
                Item.ItemModel.AcceptAllChanges()

                ' The state is read after AcceptAllChanges, and any item still reporting Deleted
                ' is dropped from the list.
                If Item.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                    VmList.Remove(Item)
                End If
            Next

        End If

        Return FullServerRes
    End Function

#Region " Lookup Loading "

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Once the flag is set, later calls return True at once without contacting the server.
        If LookupsLoaded Then Return True

        ' A dependency collection only sets the flag, because its lookup getters read from the
        ' parent.
        If IsDependancyViewModel = False Then
            '  Interest Source Lookup
            Dim InterestSourceReply = Await New InterestSourceProxy(UseMaster, False).InterestSourceLookupAsync("")
            Dim InterestSourceList As New List(Of LKInterestSourceViewModel)
            ' On failure an empty list replaces any previous one, so the dropdown binds to an
            ' empty list and never to a stale one.
            If InterestSourceReply.Success Then
                For Each Item In InterestSourceReply.ModelList
                    InterestSourceList.Add(New LKInterestSourceViewModel() With {.LKInterestSourceModel = Item})
                Next
                InterestSourceLK = InterestSourceList
            Else
                InterestSourceLK = New List(Of LKInterestSourceViewModel)
            End If
            ' The filtered list and the display-name property are raised so that bindings on both
            ' re-read after InterestSourceLK changes.
            RaisePropertyChanged("AvailableInterestSourceLK")
            RaisePropertyChanged("InterestSource_DisplayName")

            '  Signup Option Lookup
            Dim SignupOptionReply = Await New SignupOptionProxy(UseMaster, False).SignupOptionLookupAsync("")
            Dim SignupOptionList As New List(Of LKSignupOptionViewModel)
            If SignupOptionReply.Success Then
                For Each Item In SignupOptionReply.ModelList
                    SignupOptionList.Add(New LKSignupOptionViewModel() With {.LKSignupOptionModel = Item})
                Next
                SignupOptionLK = SignupOptionList
            Else
                ' As with interest sources, a failed lookup leaves an empty list rather than the
                ' earlier contents.
                SignupOptionLK = New List(Of LKSignupOptionViewModel)
            End If
            RaisePropertyChanged("AvailableSignupOptionLK")
            RaisePropertyChanged("SignupOption_DisplayName")
        End If

        ' The flag is set and True returned even when a proxy call failed, so failed lookups are
        ' not retried by later calls.
        LookupsLoaded = True
        Return True
    End Function

#End Region

End Class
