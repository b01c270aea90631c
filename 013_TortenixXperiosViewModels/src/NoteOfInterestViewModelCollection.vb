' Holds a list of NoteOfInterestViewModel items for one screen or grid. It loads them from
' NoteOfInterestProxy in several ways: all notes, by contact, by area, a single item, or a single
' lookup item. UpdateListAsync writes pending changes back through a fixed sequence of hooks,
' batch updates and sync calls. It also supplies localized column labels and the
' note-of-interest-area lookup lists. IsDependancyViewModel controls the lookups: when it is True
' they are read from ParentViewModel by property name, and when it is False this collection
' fetches and keeps its own. LookupsLoaded guards LoadLookupsAsync so the area lookup is fetched
' at most once.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Public Class NoteOfInterestViewModelCollection
    Inherits ListBaseViewModelCollection(Of NoteOfInterestViewModel)
    Implements IExcelViewModel

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so a caller that omits it gets a collection that
    ''' borrows its lookups from ParentViewModel. The root, parent and flag are all assigned before
    ''' InitialiseViewModel runs, so initialisation already sees them.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    Public ReadOnly Property Closed_ColLabel As String
        Get
            ' Each label property below follows the same pattern. A label found by UserGetLabelDsc
            ' for the column key wins. Otherwise the language string for that key is used, with
            ' the given English text as its default.
            Dim Response As String = ""
            If UserGetLabelDsc("Closed", Response) = False Then
                Response = XperiosLanguage.GetLanguageString("Closed", "Closed")
            End If

            Return Response
        End Get
    End Property

    Public ReadOnly Property ContactID_ColLabel As String
        Get
            Dim Response As String = ""
            If UserGetLabelDsc("ContactID", Response) = False Then
                Response = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If

            Return Response
        End Get
    End Property

    Public ReadOnly Property DateOfInterest_ColLabel As String
        Get
            Dim Response As String = ""
            If UserGetLabelDsc("DateOfInterest", Response) = False Then
                Response = XperiosLanguage.GetLanguageString("DateOfInterest", "Date Of Interest")
            End If

            Return Response
        End Get
    End Property

    Public ReadOnly Property LastAcknowledged_ColLabel As String
        Get
            Dim Response As String = ""
            If UserGetLabelDsc("LastAcknowledged", Response) = False Then
                Response = XperiosLanguage.GetLanguageString("LastAcknowledged", "Last Acknowledged")
            End If

            Return Response
        End Get
    End Property

    Public ReadOnly Property NextAcknowledgmentDue_ColLabel As String
        Get
            Dim Response As String = ""
            If UserGetLabelDsc("NextAcknowledgmentDue", Response) = False Then
                Response = XperiosLanguage.GetLanguageString("NextAcknowledgmentDue", "Next Acknowledgment Due")
            End If

            Return Response
        End Get
    End Property

    Public ReadOnly Property NoteOfInterest_ColLabel As String
        Get
            Dim Response As String = ""
            If UserGetLabelDsc("NoteOfInterest", Response) = False Then
                Response = XperiosLanguage.GetLanguageString("NoteOfInterest", "Note Of Interest")
            End If

            Return Response
        End Get
    End Property

    Public ReadOnly Property NoteOfInterestArea_ColLabel As String
        Get
            Dim Response As String = ""
            If UserGetLabelDsc("NoteOfInterestArea", Response) = False Then
                Response = XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
            End If

            Return Response
        End Get
    End Property


    Public ReadOnly Property TortenixFormXML_ColLabel As String
        Get
            Dim Response As String = ""
            If UserGetLabelDsc("TortenixFormXML", Response) = False Then
                Response = XperiosLanguage.GetLanguageString("TortenixFormXML", "Tortenix Form XML")
            End If

            Return Response
        End Get
    End Property


    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then

            ' This adds at most one stage per call, however many items are dirty. For example,
            ' three modified items and one deleted item still raise UpdateStages by exactly 1, and
            ' a list with no pending changes adds nothing.
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If

        End If

    End Sub


#Region "Note Of Interest Area LK"
    Private m_NoteOfInterestAreaLK As List(Of LKNoteOfInterestAreaViewModel)
    ''' <summary>
    ''' When this is a dependency view model, the getter returns the parent's "NoteOfInterestAreaLK"
    ''' value and ignores any locally stored list. The setter always writes the local field, which
    ''' LoadLookupsAsync fills only in standalone mode.
    ''' </summary>
    Public Property NoteOfInterestAreaLK As List(Of LKNoteOfInterestAreaViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKNoteOfInterestAreaViewModel))("NoteOfInterestAreaLK")
            Else
                Return m_NoteOfInterestAreaLK
            End If
        End Get
        Set(value As List(Of LKNoteOfInterestAreaViewModel))
            m_NoteOfInterestAreaLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableNoteOfInterestAreaLK As List(Of LKNoteOfInterestAreaViewModel)
        Get
            ' A standalone collection passes its own full area lookup and the "NoteOfInterestArea"
            ' field name to FilterLookup. A dependency collection takes the already filtered list
            ' from the parent instead.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKNoteOfInterestAreaViewModel))("AvailableNoteOfInterestAreaLK")
            Else
                Return FilterLookup(Of LKNoteOfInterestAreaViewModel)("NoteOfInterestArea", NoteOfInterestAreaLK)
            End If
        End Get
    End Property

#End Region

#Region "Column Labels for views"
    ''' <summary>
    ''' Unlike the labels above, these view-only labels do not consult UserGetLabelDsc. They come
    ''' straight from the language strings with English defaults.
    ''' </summary>
    Public ReadOnly Property FirstName_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    Public ReadOnly Property LastName_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End Get
    End Property

    Public ReadOnly Property LandLine1_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("LandLine1", "LandLine 1")
        End Get
    End Property

    Public ReadOnly Property Mobile1_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End Get
    End Property

    Public ReadOnly Property Email_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property

    Public ReadOnly Property TortenixForm_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
        End Get
    End Property

#End Region

    Public ReadOnly Property NoteOfInterestArea_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NoteOfInterestArea", "Note Of Interest Area")
        End Get
    End Property

    Public Overrides Function GetFilteredList() As IEnumerable(Of NoteOfInterestViewModel)
        ' Selecting an area narrows the view to notes whose Closed value is Nothing, meaning open
        ' notes only. With no area selected, every item in VmList is shown.
        If SelectedNoteOfInterestArea IsNot Nothing Then
            Return VmList.Where(Function(x) x.Closed Is Nothing)

        End If
        Return VmList
    End Function

    Private m_SelectedNoteOfInterestArea As LKNoteOfInterestAreaViewModel
    Public Property SelectedNoteOfInterestArea As LKNoteOfInterestAreaViewModel
        Get
            Return m_SelectedNoteOfInterestArea
        End Get
        Set(value As LKNoteOfInterestAreaViewModel)

            ' The reload runs only when the selection actually changes, so re-selecting the same
            ' area triggers no server call.
            If ChangePropertyValue(m_SelectedNoteOfInterestArea, value) Then
                RaisePropertyChanged("SelectedNoteOfInterestArea")

                ' The load runs on a background task and is not awaited, so the setter returns
                ' before the items arrive. ClearList True replaces the current list with the
                ' chosen area's notes, and the returned reply is discarded.
                Task.Run(Async Function() As Task
                             Dim Result = Await GetItemsByNoteOfInterestAreaAsync(value.ID, True)
                         End Function)
            End If

        End Set
    End Property


    Private m_DataGridUID As String
    Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
        Get
            Return m_DataGridUID
        End Get
        Set(value As String)

            ' Change notification is raised only when ChangePropertyValue reports that the stored
            ' value changed. The same applies to CurrentExportRecord below.
            If ChangePropertyValue(m_DataGridUID, value) Then
                RaisePropertyChanged("DataGridUID")
            End If

        End Set
    End Property

    Private m_CurrentExportRecord As Integer
    Public Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
        Get
            Return m_CurrentExportRecord
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_CurrentExportRecord, value) Then
                RaisePropertyChanged("CurrentExportRecord")
            End If

        End Set
    End Property
    Private Loaded As Boolean
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call builds the standard ToolBarItems first. The CloseNote button is then
        ' appended after them, followed by the communication tools, and the order of these calls
        ' sets the button order.
        MyBase.DefineMenuToolBar()
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "CloseNote",
                        .ToolBarToolTip = XperiosLanguage.GetLanguageString("CloseNote", "Close the Note of Interest"),
                    .ButtonPath = "CloseNote",
                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("CloseNote"),
                    .ToolBarItemToolTipAction = Function() SetToolBarToolTip("CloseNote")
                                 })

        DefineCommunicationTools()

        Return ToolBarItems

    End Function

    Public Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction
        Get
            Return Nothing
        End Get
        Set(value As Func(Of List(Of Object)))
        End Set
    End Property

    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As NoteOfInterestViewModel) As Task(Of Boolean)
        ' The toolbar is refreshed only when Loaded is set, and the base handling always runs
        ' afterwards.
        If Loaded Then ToolbarCoordinator.RefreshToolbarOnce()

        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function

    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of NoteOfInterestViewModel))

        Dim ServerReply As New ServerObjectReplyContext(Of NoteOfInterestViewModel)

        Using Proxy As New NoteOfInterestProxy(UseMaster)
            Dim ServerLKResponse = Await Proxy.NoteOfInterestLookupItemAsync(ID)

            ' On failure the reply carries the server error, has no ReplyObject, and leaves the
            ' current item unchanged.
            If ServerLKResponse.Success = False Then
                ServerReply.SetError(ServerLKResponse.ErrorContext)
                Return ServerReply
            End If

            ' The lookup model is wrapped in an LKNoteOfInterestViewModel and passed as the item's
            ' parent view model. The new item is then fully initialised before it becomes the
            ' current list item.
            Dim ParentViewModel = New LKNoteOfInterestViewModel With {
                .LKNoteOfInterestModel = ServerLKResponse.Model
            }

            Dim ItemViewModel As New NoteOfInterestViewModel(Me, True, Nothing, ParentViewModel)
            Await ItemViewModel.InitialiseDataloadAsync()

            ServerReply.ReplyObject = ItemViewModel

            Await SetCurrentListItemAsync(ItemViewModel)


        End Using

        Return ServerReply
    End Function


    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' ClearList defaults to True, so a plain call replaces the list. The list is cleared
        ' before the server call, so a failed lookup leaves it empty.
        If ClearList Then VmList.Clear()

        Using Proxy As New NoteOfInterestProxy(UseMaster)
            Dim ServerLKListResponse = Await Proxy.NoteOfInterestLookupAsync(Predicate)
            If Not ServerLKListResponse.Success Then Return ServerLKListResponse.ToServerReplyContext

            ' Populate the ViewModelList
            For Each Model In ServerLKListResponse.ModelList
                ' Items are created and initialised one after another, each awaited before the
                ' next starts.
                Await New NoteOfInterestViewModel(Me, True, Nothing, New LKNoteOfInterestViewModel With {
                    .LKNoteOfInterestModel = Model}).InitialiseDataloadAsync
            Next

        End Using

        Me.RefreshCollectionList()

        ' Return a simple ServerReplyContext object
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByContactIDAsync(ContactID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Using Proxy As New NoteOfInterestProxy(UseMaster)
            Dim ServerLKListResponse = Await Proxy.NoteOfInterestLookupByContactIDAsync(ContactID)
            If Not ServerLKListResponse.Success Then Return ServerLKListResponse.ToServerReplyContext

            ' Populate the ViewModelList
            For Each Model In ServerLKListResponse.ModelList
                ' When appending (ClearList False), a returned model whose NoteOfInterest key
                ' already exists in VmList is skipped. For example, if the list holds key A and
                ' the server returns A and B, only B gets a new view model. When the list was
                ' cleared first, the check is not needed.
                If ClearList = False AndAlso VmList.Any(Function(x) x.NoteOfInterest = Model.NoteOfInterest) Then Continue For
                Await New NoteOfInterestViewModel(Me, True, Nothing, New LKNoteOfInterestViewModel With {
                    .LKNoteOfInterestModel = Model}).InitialiseDataloadAsync
            Next

        End Using

        ' Return a simple ServerReplyContext object
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByNoteOfInterestAreaAsync(NoteOfInterestArea As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Using Proxy As New NoteOfInterestProxy(UseMaster)
            Dim ServerLKListResponse = Await Proxy.NoteOfInterestLookupByNoteOfInterestAreaAsync(NoteOfInterestArea)
            If Not ServerLKListResponse.Success Then Return ServerLKListResponse.ToServerReplyContext

            ' Populate the ViewModelList
            For Each Model In ServerLKListResponse.ModelList
                ' The same duplicate-key skip as in the contact lookup applies here when appending
                ' to an existing list.
                If ClearList = False AndAlso VmList.Any(Function(x) x.NoteOfInterest = Model.NoteOfInterest) Then Continue For
                Await New NoteOfInterestViewModel(Me, True, Nothing, New LKNoteOfInterestViewModel With {
                    .LKNoteOfInterestModel = Model}).InitialiseDataloadAsync
            Next

        End Using

        ' Return a simple ServerReplyContext object
        Return New ServerReplyContext
    End Function

    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim ServerReply = Await (New NoteOfInterestProxy(UseMaster)).GetNoteOfInterestModelAsync(ID)

        ' Test for a single object being returned (Must have this one BTW)
        If ServerReply.Success AndAlso ServerReply.Model Is Nothing = False Then
            ' After this clear, the collection holds exactly the one requested item.
            VmList.Clear()
            Await New NoteOfInterestViewModel(Me, True, ServerReply.Model).InitialiseDataloadAsync()
            ' Insert any code to laod any associated data.
            If IsDependancyViewModel = False Then
                ' Only a standalone collection loads its own lookups. A dependency collection
                ' reads them from the parent.
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

        Return ServerReply

    End Function
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        Using Proxy As New NoteOfInterestProxy(UseMaster)
            ' This is paged loading: a request with Offset 0 clears the list before adding, while
            ' later pages append. For example, Offset 0 Take 50 gives items 1-50, and a following
            ' call with Offset 50 Take 50 adds items 51-100 to them.
            Dim ListServerReply = Await Proxy.GetNoteOfInterestModelListAsync(IncludeArchive, Offset, Take)

            ' Determine if any ViewModel Details need to be loaded from other site if applicable.
            Await LoadListAsync(ListServerReply, Offset = 0)

            Return ListServerReply.ToServerReplyContext
        End Using
    End Function
    ''' <summary>
    ''' This procedure has to be available to refresh a list to accomodate blob changes.
    ''' </summary>
    ''' <param name="ContactID"></param>
    ''' <returns></returns>
    Public Async Function GetItemsByContactIDAsync(ContactID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of NoteOfInterestModel))

        ' Define the reply object.

        Dim ListServerReply = Await (New NoteOfInterestProxy(UseMaster)).GetNoteOfInterestModelListByContactIDAsync(ContactID)
        ' Call the Load List Procedure
        Await LoadListAsync(ListServerReply, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ListServerReply
    End Function

    Public Async Function GetItemsByNoteOfInterestAreaAsync(NoteOfInterestArea As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of NoteOfInterestModel))

        ' Define the reply object.

        Dim ListServerReply = Await (New NoteOfInterestProxy(UseMaster)).GetNoteOfInterestModelListByNoteOfInterestAreaAsync(NoteOfInterestArea)
        ' Call the Load List Procedure
        Await LoadListAsync(ListServerReply, ClearList)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ListServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of NoteOfInterestModel), Optional ClearList As Boolean = True) As Task

        ' A failed reply leaves VmList untouched and raises no notifications. The caller still
        ' receives the failure through the reply object it holds.
        If ServerReply.Success Then
            If ClearList Then VmList.Clear()

            For Each model In ServerReply.ModelList
                Await New NoteOfInterestViewModel(Me, True, model).InitialiseDataloadAsync()
            Next

            ' Both names are raised so that bindings to the raw list and to the filtered view each
            ' re-read their source.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

    End Function
    ''' <summary>
    ''' DECOMMISSIONED -  This will not work as a LookupGrid viewmodel has no parent view model to put the collection of the Owner in.
    ''' </summary>
    ''' <param name="ItemList"></param>
    ''' <returns></returns>
    Public Async Function LoadDependantListAsync(ItemList As List(Of NoteOfInterestModel)) As Task
        For Each Model In ItemList
            ' Items are matched by their NoteOfInterest key. An existing view model gets the new
            ' model assigned in place, while an unmatched model gets a fresh view model. Either
            ' way, the item is then reinitialised and its linked tables are loaded.
            Dim ItemViewModel = VmList.Where(Function(x) x.NoteOfInterest = Model.NoteOfInterest).FirstOrDefault
            If ItemViewModel Is Nothing Then
                ItemViewModel = New NoteOfInterestViewModel(Me, True, Model)
            Else
                ItemViewModel.ItemModel = Model
            End If

            Await ItemViewModel.InitialiseDataloadAsync()
            Await ItemViewModel.GetLinkedTablesAsync
        Next

    End Function
    ''' <summary>
    ''' Common code to ensure that async update works properly.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.CreateUpdateOrDelete) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim Proxy As New NoteOfInterestProxy(UseMaster)
        Dim ItemList As New List(Of NoteOfInterestModel)
        Dim DeleteList As New List(Of Guid)
        'Step 1
        ' Call for each item to perform any action prior to SQL Commit.

        For Each ItemViewModel In VmList

            ' Every item runs its process-level hook, whether dirty or not. The first failure
            ' stops the whole update before anything is sent to the server.
            ServerReply = Await ItemViewModel.BeforeUpdateProcessUserCodeAsync

            If ServerReply.Success = False Then Return ServerReply

        Next

        ' This second hook runs only for items that the ObjectStateAction filter marks as needing
        ' an update, and it also stops at the first failure.
        For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

            ServerReply = Await ItemViewModel.BeforeUpdateUserCodeAsync

            If ServerReply.Success = False Then Return ServerReply

        Next

        'Step2
        ' Perfom all of the data update for any model that is dirty
        Dim ModelList = VmList.Where(Function(NoteOfInterestViewModel) NoteOfInterestViewModel.ItemModelBase IsNot Nothing AndAlso NoteOfInterestViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(NoteOfInterestViewModel) NoteOfInterestViewModel.ItemModel).ToList

        ' When nothing is dirty, all server steps are skipped. The method goes straight to the
        ' process-level after-hooks and returns the last hook's reply.
        If ModelList.Count > 0 Then
            ServerReply = Await Proxy.UpdateNoteOfInterestModelListAsync(ModelList)
            If ServerReply.Success = False Then
                Return ServerReply
            End If

            If ServerReply.Success Then
                ' WasAddedOrModified selects items that this update just wrote. Their lookup view
                ' model is refreshed from the server so any displayed lookup values reflect the
                ' saved data.
                For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim ServerLKResponse = Await Proxy.NoteOfInterestLookupItemAsync(ItemViewModel.NoteOfInterest)
                    If ServerLKResponse.Success AndAlso ItemViewModel.LKNoteOfInterestViewModel IsNot Nothing AndAlso ServerLKResponse.Model IsNot Nothing Then
                        ItemViewModel.LKNoteOfInterestViewModel.LKNoteOfInterestModel = ServerLKResponse.Model
                    End If
                Next
            Else
                Return ServerReply
            End If

            ' =============================================================================
            '  As the Master Table has now been updated we need populate the GUID for adds
            ' ------------------------------------------------------------------------------
            For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                With ItemViewModel
                    ' Only items whose lookup view model has ModifyProperties set take part in the
                    ' sync. A fresh NoteOfInterestModel is built from the item's current values
                    ' rather than passing the item's own model.
                    If .LKNoteOfInterestViewModel IsNot Nothing AndAlso .LKNoteOfInterestViewModel.ModifyProperties = True Then
                        ' The object state is still intact here because AcceptAllChanges only runs
                        ' at the very end. This is what lets added and modified items be told
                        ' apart from deleted ones.
                        If .ItemModel.IsAddedOrModified Then
                            Dim ModelItem = New NoteOfInterestModel
                            ModelItem.NoteOfInterest = .NoteOfInterest
                            ModelItem.NoteOfInterestArea = .NoteOfInterestArea
                            ModelItem.DateOfInterest = .DateOfInterest
                            ModelItem.ContactID = .ContactID
                            ModelItem.TortenixFormXML = .TortenixFormXML
                            ModelItem.LastAcknowledged = .LastAcknowledged
                            ModelItem.NextAcknowledgmentDue = .NextAcknowledgmentDue
                            ModelItem.Closed = .Closed
                            ItemList.Add(ModelItem)
                        ElseIf .ItemModelBase.IsDeleted Then
                            DeleteList.Add(.NoteOfInterest)
                        End If
                    End If
                End With
            Next
            ' Call to perform sync of database after master table has been updated.
            If ItemList.Count > 0 Then
                ' The sync calls run only after the master batch update succeeded, and only when
                ' there is something to send. Upserts go first and deletions second.
                ServerReply = Await Proxy.UpdateNoteOfInterestListToSyncAsync(True, ItemList)

                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If
            ' Call to perform sync of database after master table has been updated.

            If DeleteList.Count > 0 Then
                ServerReply = Await Proxy.DeleteNoteOfInterestListToSyncAsync(True, DeleteList)
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If

            ' AfterUpdateUserCodeAsync runs for each item that was added, modified or deleted. The
            ' first failure returns at once, skipping the progress step and all later steps.
            For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)

                ServerReply = Await ItemViewModel.AfterUpdateUserCodeAsync

                With ItemViewModel
                    If ServerReply.Success = False Then
                        Return ServerReply
                    End If

                End With
            Next

            If RootViewModel IsNot Nothing Then
                ' Progress advances by one per successful batch, not per item.
                RootViewModel.UpdateProgress += 1
            End If
        End If

        For Each ItemViewModel In VmList

            ' Every item runs its process-level after-hook. On failure, that item's Modified flag
            ' is cleared before the failed reply is returned, and change acceptance below is
            ' skipped for all items.
            ServerReply = Await ItemViewModel.AfterUpdateProcessUserCodeAsync

            With ItemViewModel
                If ServerReply.Success = False Then
                    .Modified = False
                    Return ServerReply
                End If
            End With
        Next
        ' =========================================================================================
        '  This is the last thing needed to be done, as the data from the table has been updated.
        ' -----------------------------------------------------------------------------------------
        For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ItemViewModel.ItemModel.AcceptAllChanges()
            If ItemViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(ItemViewModel)
            End If
        Next

        Return ServerReply
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Once loaded, further calls return immediately without contacting the server.
        If LookupsLoaded = True Then Return True

        If IsDependancyViewModel = False Then
            Dim NoteOfInterestAreaReply = Await (New NoteOfInterestAreaProxy(UseMaster)).NoteOfInterestAreaLookupAsync
            Dim NoteOfInterestAreaViewModelList As New List(Of LKNoteOfInterestAreaViewModel)

            ' A failed lookup fetch still assigns an empty list, so bindings get a list instead of
            ' Nothing. The call reports True either way.
            If NoteOfInterestAreaReply.Success Then
                For Each Model In NoteOfInterestAreaReply.ModelList
                    NoteOfInterestAreaViewModelList.Add(New LKNoteOfInterestAreaViewModel With {.LKNoteOfInterestAreaModel = Model})
                Next
                NoteOfInterestAreaLK = NoteOfInterestAreaViewModelList
            Else
                NoteOfInterestAreaLK = New List(Of LKNoteOfInterestAreaViewModel)
            End If
            ' AvailableNoteOfInterestAreaLK is derived from NoteOfInterestAreaLK, so it is raised
            ' explicitly for bindings to pick up the new lookup.
            RaisePropertyChanged("AvailableNoteOfInterestAreaLK")
            RaisePropertyChanged("NoteOfInterestArea_DisplayName")
        End If

        ' A dependency collection fetches nothing, yet it is still marked as loaded, because its
        ' lookups come from the parent.
        LookupsLoaded = True

        Return True
    End Function

End Class
