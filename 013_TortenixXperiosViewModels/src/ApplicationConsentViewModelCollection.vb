Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Holds the ApplicationConsentViewModel items for one screen or parent. When
''' IsDependancyViewModel is True, the request-connection lookups are read from ParentViewModel
''' and are never fetched here.
''' </summary>
Public Class ApplicationConsentViewModelCollection
    Inherits ListBaseViewModelCollection(Of ApplicationConsentViewModel)

#Region " Declarations "

#End Region


#Region " Constructors "

    ''' <summary>
    ''' Parameterless constructor required
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Use this constructor to create a ViewModel using a Model
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel">Parent ViewModel (can be the same as ParentViewModel)</param>
    ''' <param name="ParentContainerViewModel">Parent Container ViewModel (Can be another Collection or a Form Controller)</param>
    ''' <param name="ParentViewModel">The Parent ViewModel containing this data, passed by reference</param>
    ''' <param name="IsDependancyViewModel">Tells this ViewModel to use Dependancy Object data from the 'Parent Owner' ViewModel</param>
    ''' <remarks>When using a ParentModel you should specify the ParentViewModel.</remarks>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)

        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When no separate ParentViewModel is passed, the updateable parent is used. This
        ' means the dependency-mode lookups below always have an object to read from.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        ' These are set before InitialiseViewModel runs, so the parent links and the
        ' dependency mode are already in place when it does.
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        'Initialise new ViewModel, set defaults etc.
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' This is used to track the nested updates for the parent Update method
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub IncrementUpdateStages()

        ' This adds only one stage for the whole collection, however many items changed.
        ' UpdateListAsync adds one matching UpdateProgress step, and only when it sends items
        ' to the server.
        If Not ParentUpdateableViewModel Is Nothing Then

            If VmList.Where(Function(x)
                                Return Not x.ItemModelBase Is Nothing AndAlso
                                    x.ItemModelBase.IsAddedOrModifiedOrDeleted
                            End Function).Count > 0 Then

                ParentUpdateableViewModel.UpdateStages += 1

            End If

        End If

    End Sub

#End Region


#Region " Public Properties "

    ''' <summary>
    ''' This backing field is read only when the collection is not a dependency view model. The
    ''' setter always writes here, even in dependency mode.
    ''' </summary>
    Private m_RequestConnectionLK As List(Of LKRequestConnectionViewModel)

    Public Property RequestConnectionLK As List(Of LKRequestConnectionViewModel)
        Get
            ' In dependency mode the value stored by the setter is ignored, and the parent's
            ' list is returned instead.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRequestConnectionViewModel))("RequestConnectionLK")
            Else
                Return m_RequestConnectionLK
            End If
        End Get
        Set(value As List(Of LKRequestConnectionViewModel))
            m_RequestConnectionLK = value
        End Set
    End Property

    ''' <summary>
    ''' This has no backing field. Outside dependency mode it is filtered again on every read,
    ''' so it must be re-raised after RequestConnectionLK changes.
    ''' </summary>
    Public ReadOnly Property AvailableRequestConnectionLK As List(Of LKRequestConnectionViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRequestConnectionViewModel))("AvailableRequestConnectionLK")
            Else
                Return Me.FilterLookup("RequestConnection", RequestConnectionLK)
            End If
        End Get
    End Property

#End Region


#Region " Methods "

#Region " Overloaded List Manipulation "

    ''' <summary>
    ''' Update the List, returns a ServerReply Object as a response.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        'Create new Server Reply object
        Dim ServerReply As ServerReplyContext = New ServerReplyContext

        'Create proxy object
        Dim proxy As New ApplicationConsentProxy(UseMaster, False)

        'Items
        Dim ItemList As List(Of ApplicationConsentModel) = VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ApplicationConsentViewModel) ApplicationConsentViewModel.ItemModel).ToList

        'Send to server
        If ItemList.Count > 0 Then

            ' The server is called only if at least one item needs an update for the given
            ' ObjectStateAction. ServerReply is replaced at each later step, so the caller
            ' gets the reply from the last step that ran.
            ServerReply = Await proxy.UpdateApplicationConsentListAsync(ItemList)

            'Break on server error
            If Not ServerReply.Success Then
                Return ServerReply
            End If

            'Execute After Update Code
            For Each ApplicationConsentViewModel In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)

                'Execute
                ServerReply = Await ApplicationConsentViewModel.AfterUpdateUserCodeAsync

                'Break on error
                If Not ServerReply.Success Then

                    ' Returning here skips resetting Modified, accepting changes and removing
                    ' deleted items. Every item therefore keeps its pending state.
                    Return ServerReply

                End If

            Next

            'Update Progress
            If Not ParentUpdateableViewModel Is Nothing Then
                ParentUpdateableViewModel.UpdateProgress += 1
            End If

        End If

        'Process Update Code
        For Each ApplicationConsentViewModel In VmList

            'Execute After Update Processing Special User Code
            ServerReply = Await ApplicationConsentViewModel.AfterUpdateProcessUserCodeAsync

            ' This runs for every item, including unchanged ones, and even when nothing was
            ' sent to the server.
            If ServerReply.Success Then

                'Accept All Changes
                ApplicationConsentViewModel.Modified = False

            Else

                ' Items earlier in the list have already had Modified cleared. Later items
                ' keep their flag.
                Return ServerReply

            End If

        Next

        'Remove Deleted Records from List
        For Each ApplicationConsentViewModel In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

            'Accept All Changes
            ApplicationConsentViewModel.ItemModel.AcceptAllChanges

            'If this is a deleted record then remove from the list
            If ApplicationConsentViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                ' The loop enumerates a ToList snapshot, so removing from VmList here does not
                ' break the enumeration.
                Me.VmList.Remove(ApplicationConsentViewModel)
            End If

        Next

        'Return Successful ServerReply
        Return ServerReply

    End Function

#End Region


#Region " Overloads "

    ''' <summary>
    ''' Loads the Enumerated and the Foreign Key Lookup Values.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Once LookupsLoaded is True, later calls return True without touching the server. For
        ' a dependency view model, only the flag is set.
        If Not LookupsLoaded Then

            Dim ServerReply As ServerLKModelListReplyContext(Of LKRequestConnectionModel)

            ' If the server call fails, an empty list is stored and LookupsLoaded stays False,
            ' so a later call retries the lookup.
            ' AvailableRequestConnectionLK is raised because it is derived from this list.
            If Not IsDependancyViewModel Then

                'Load RequestConnection Data
                ServerReply = Await (New RequestConnectionProxy(UseMaster, False)).RequestConnectionLookupAsync("")

                'Store List Locally
                Dim RequestConnectionLK As List(Of LKRequestConnectionViewModel) = New List(Of LKRequestConnectionViewModel)

                'If Successful
                If ServerReply.Success Then

                    'Store LK's Locally
                    For Each LKRequestConnectionModel In ServerReply.ModelList

                        'Add
                        RequestConnectionLK.Add(New LKRequestConnectionViewModel With {.LKRequestConnectionModel = LKRequestConnectionModel})

                    Next

                    'Assign
                    Me.RequestConnectionLK = RequestConnectionLK

                Else

                    'No List
                    Me.RequestConnectionLK = New List(Of LKRequestConnectionViewModel)

                End If

                'Raise Property Change to Update User Interface
                RaisePropertyChanged("AvailableRequestConnectionLK")
                ' The property name is raised as written, and the lookup list itself too, so
                ' bindings on them are refreshed along with the filtered list.
                RaisePropertyChanged("RequestConnectionID_DisplayName")
                RaisePropertyChanged("RequestConnectionLK")

            End If

            'All Lookups were loaded
            LookupsLoaded = IsDependancyViewModel OrElse ServerReply.Success

        End If

        'Done
        Return LookupsLoaded

    End Function

#End Region


#Region " Fetch List Items "

    ''' <summary>
    ''' Method to route the request to the appropriate procedure
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        ' The current list is cleared only when a record comes back. If the call fails or
        ' returns no model, the existing items stay and the reply is returned unchanged.
        Dim ServerReply As ServerModelReplyContext(Of ApplicationConsentModel) = Await (New ApplicationConsentProxy(UseMaster, False)).GetApplicationConsentAsync(ID)

        'Was a record found?
        If ServerReply.Success Then

            If Not ServerReply.Model Is Nothing Then

                'Create new item cache
                VmList.Clear()

                'Create new ViewModel for each Model
                Await New ApplicationConsentViewModel(Me, True, ServerReply.Model, Nothing, True).InitialiseDataloadAsync

                'Lookups have not been loaded
                If IsDependancyViewModel = False Then

                    ' This local is the collection itself and only hides the ParentViewModel
                    ' property within this block. Lookups are loaded for this collection, not
                    ' the parent.
                    Dim ParentViewModel As ApplicationConsentViewModelCollection = Me

                    'Load Drop Down Lookups if this is NOT a Child (Dependancy) ViewModel
                    ParentViewModel.LookupsLoaded = Await ParentViewModel.LoadLookupsAsync()

                End If

                'Refresh Collection List
                RefreshCollectionList(SetCurrentRecordEnum.First)

                'Raised property changed events
                RaisePropertyChanged("VmList")
                RaisePropertyChanged("VmFilteredList")

            End If

        End If

        'Return
        Return ServerReply

    End Function

    ''' <summary>
    ''' Method to route the request to the appropriate procedure
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        ' Offset = 0 is passed as ClearList. The first page replaces the list and later pages
        ' append to it. For example, Offset 0 and Take 50 replaces the list, and Offset 50 and
        ' Take 50 adds to it.
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationConsentModel)

        'Create new DataProxy object
        Using proxy As ApplicationConsentProxy = New ApplicationConsentProxy(UseMaster, False)

            'Get list of Models from server
            ServerReply = Await proxy.GetApplicationConsentListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

        End Using

        'Populate ViewModel with server data
        Await LoadListAsync(ServerReply, Offset = 0)

        'Success?
        Return ServerReply.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Get List by ApplicationID Foreign Key
    ''' </summary>
    ''' <param name="ApplicationID">Param Description</param>
    ''' <remarks></remarks>
    Public Overloads Async Function GetItemsByApplicationIDAsync(ApplicationID As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationConsentModel))

        ' The list is always cleared on success. Lookups are loaded even if this call failed.
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationConsentModel) = Await (New ApplicationConsentProxy(UseMaster, False)).GetApplicationConsentByApplicationIDAsync(ApplicationID)

        'Populate ViewModel with server data
        Await LoadListAsync(ServerReply, True)

        'Lookups have not been loaded
        If IsDependancyViewModel = False Then

            Dim ParentViewModel As ApplicationConsentViewModelCollection = Me

            'Load Drop Down Lookups if this is NOT a Child (Dependancy) ViewModel
            ParentViewModel.LookupsLoaded = Await ParentViewModel.LoadLookupsAsync()

        End If

        'Success?
        Return ServerReply

    End Function
    ''' <summary>
    ''' Get List by ApplicationLine Foreign Key
    ''' </summary>
    ''' <param name="ApplicationLine">Param Description</param>
    ''' <remarks></remarks>
    Public Overloads Async Function GetItemsByApplicationLineAsync(ApplicationLine As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationConsentModel))

        ' Same flow as GetItemsByApplicationIDAsync. On success the list is replaced, and
        ' lookups load whatever the reply was.
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationConsentModel) = Await (New ApplicationConsentProxy(UseMaster, False)).GetApplicationConsentByApplicationLineAsync(ApplicationLine)

        'Populate ViewModel with server data
        Await LoadListAsync(ServerReply, True)

        'Lookups have not been loaded
        If IsDependancyViewModel = False Then

            Dim ParentViewModel As ApplicationConsentViewModelCollection = Me

            'Load Drop Down Lookups if this is NOT a Child (Dependancy) ViewModel
            ParentViewModel.LookupsLoaded = Await ParentViewModel.LoadLookupsAsync()

        End If

        'Success?
        Return ServerReply

    End Function
    ''' <summary>
    ''' Get List by RequestConnectionID Foreign Key
    ''' </summary>
    ''' <param name="RequestConnectionID">Param Description</param>
    ''' <remarks></remarks>
    Public Overloads Async Function GetItemsByRequestConnectionIDAsync(RequestConnectionID As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationConsentModel))

        ' Same flow as GetItemsByApplicationIDAsync, keyed on RequestConnectionID.
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationConsentModel) = Await (New ApplicationConsentProxy(UseMaster, False)).GetApplicationConsentByRequestConnectionIDAsync(RequestConnectionID)

        'Populate ViewModel with server data
        Await LoadListAsync(ServerReply, True)

        'Lookups have not been loaded
        If IsDependancyViewModel = False Then

            Dim ParentViewModel As ApplicationConsentViewModelCollection = Me

            'Load Drop Down Lookups if this is NOT a Child (Dependancy) ViewModel
            ParentViewModel.LookupsLoaded = Await ParentViewModel.LoadLookupsAsync()

        End If

        'Success?
        Return ServerReply

    End Function

    ''' <summary>
    ''' Load in Model list to VmList
    ''' </summary>
    ''' <param name="ClearList">Clear the current list first</param>
    ''' <remarks></remarks>
    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ApplicationConsentModel), Optional ClearList As Boolean = True) As Task

        ' On failure the current items are left in place, but RefreshCollectionList below
        ' still runs.
        If ServerReply.Success Then

            If ClearList Then

                'Create new item cache
                VmList.Clear()

            End If

            'Create new ViewModel for each Model
            For Each Model In ServerReply.ModelList
                ' Items are initialised one at a time in the order the server returned them.
                Await New ApplicationConsentViewModel(Me, True, Model, Nothing, True).InitialiseDataloadAsync
            Next

            'Raised property changed events
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

        'Refresh Collection List
        RefreshCollectionList(SetCurrentRecordEnum.First)

    End Function

#End Region


#Region " Load Dependant List "

    ''' <summary>
    ''' Method to Load the dependant list using a Model List by ApplicationConsent 
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Async Function LoadDependantListAsync(ItemList As List(Of ApplicationConsentModel)) As Task

        'Loop through items
        For Each Model In ItemList

            'Get ViewModel item
            Dim ApplicationConsentViewModel As ApplicationConsentViewModel = Me.VmList.Where(Function(x) x.ApplicationConsent = Model.ApplicationConsent).FirstOrDefault

            ' Items are matched on ApplicationConsent, and only the first match is updated. An
            ' existing view model keeps its identity and only its model is swapped. View
            ' models with no entry in ItemList are left in the list.
            If ApplicationConsentViewModel Is Nothing Then

                'Load it
                ApplicationConsentViewModel = New ApplicationConsentViewModel(Me, True, Model, Nothing, True)

            Else

                'Assign model
                ApplicationConsentViewModel.ItemModel = Model

            End If

            'Initialise DataLoad
            Await ApplicationConsentViewModel.InitialiseDataloadAsync

            'Load lower list
            Await ApplicationConsentViewModel.GetLinkedTablesAsync

        Next

        'Refresh Collection List
        RefreshCollectionList(SetCurrentRecordEnum.First)

    End Function

#End Region


#End Region


End Class
