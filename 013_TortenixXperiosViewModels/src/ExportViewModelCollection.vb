' Wraps a list of export view models, each pairing an export definition with a query, and fills it
' from ExportProxy calls by ID, predicate or QueryID, or through a parent's list. Each loader
' builds ExportViewModel objects with this collection as their parent and runs their
' InitialiseDataloadAsync. Callers show them and then call UpdateListAsync to save changes and
' queue them for sync. When IsDependancyViewModel is set, the Query lookups are read by name from
' ParentViewModel. Otherwise LoadLookupsAsync loads them once into m_QueryLK.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ExportViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExportViewModel)

    ''' <summary>
    ''' Holds the Query lookup list only for a standalone collection; a dependency collection reads
    ''' the parent's list through QueryLK instead.
    ''' </summary>
    Private m_QueryLK As List(Of LKQueryViewModel)


    ''' <summary>
    ''' Root, parent and the dependency flag are all set before InitialiseViewModel runs, so it
    ''' already sees them; the flag defaults to True, which makes lookups come from the parent.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel,
                   ParentViewModel As IUpdateableViewModel,
                   Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()

        Me.SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        ComplexViewModel = False

        InitialiseViewModel()
    End Sub


#Region "Labels"

    ''' <summary>
    ''' Each label property asks UserGetLabelDsc for a user label by key and, when none is found,
    ''' falls back to the language string with the same key and an English default, e.g. "Archive".
    ''' </summary>
    Public ReadOnly Property Archive_ColLabel As String
        Get
            Dim strLabelDsc As String = ""
            ' UserGetLabelDsc fills strLabelDsc by reference; its value is kept only when the call
            ' returns True.
            If Not UserGetLabelDsc("Archive", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExportDefinition_ColLabel As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExportDefinition", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ExportDefinition", "Export Definition")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExportDsc_ColLabel As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExportDsc", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ExportDsc", "Export")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExportFileName_ColLabel As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExportFileName", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ExportFileName", "Export File Name")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExportID_ColLabel As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExportID", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ExportID", "Export ID")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property ExportType_ColLabel As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("ExportType", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("ExportType", "Export Type")
            End If

            Return strLabelDsc
        End Get
    End Property

    Public ReadOnly Property QueryID_ColLabel As String
        Get
            Dim strLabelDsc As String = ""
            If Not UserGetLabelDsc("QueryID", strLabelDsc) Then
                strLabelDsc = XperiosLanguage.GetLanguageString("QueryID", "Query ID")
            End If

            Return strLabelDsc
        End Get
    End Property

#End Region

#Region "User Code Methods"

#End Region

    ''' <summary>
    ''' Adds at most one stage per call, however many items changed: with three items of which one
    ''' is modified, UpdateStages goes up by exactly 1, and with none it stays unchanged.
    ''' </summary>
    Public Overloads Sub IncrementUpdateStages()

        If RootViewModel IsNot Nothing Then
            ' Items with no ItemModelBase are ignored here, as in every state filter of this
            ' class.
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                RootViewModel.UpdateStages = RootViewModel.UpdateStages + 1
            End If
        End If

    End Sub


#Region "Lookups"

    ''' <summary>
    ''' The setter always writes m_QueryLK, but the getter returns that field only when this
    ''' collection is not a dependency.
    ''' </summary>
    Public Property QueryLK As List(Of LKQueryViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKQueryViewModel))("QueryLK")
            Else
                Return m_QueryLK
            End If
        End Get
        Set(value As List(Of LKQueryViewModel))
            m_QueryLK = value
        End Set
    End Property

    ''' <summary>
    ''' A standalone collection narrows QueryLK through FilterLookup under the "Query" key; a
    ''' dependency collection returns the parent's "AvailableQueryLK" unchanged.
    ''' </summary>
    Public ReadOnly Property AvailableQueryLK As List(Of LKQueryViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKQueryViewModel))("AvailableQueryLK")
            Else
                Return FilterLookup("Query", QueryLK)
            End If
        End Get
    End Property


#End Region

#Region "List Item"

    ''' <summary>
    ''' Builds the item from the lookup record alone, with ItemModel left Nothing, loads it and
    ''' makes it the current list item. VmList is not cleared first.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ExportViewModel))
        Dim ServerObjectReply As New ServerObjectReplyContext(Of ExportViewModel)

        Using DataProxy As New ExportProxy(Me.UseMaster, False)

            Dim LKModelItemReply = Await DataProxy.ExportLookupItemAsync(ID)

            ' On a failed lookup the reply carries only the error and no ReplyObject, and the
            ' current item is left unchanged.
            If Not LKModelItemReply.Success Then
                ServerObjectReply.SetError(LKModelItemReply.ErrorContext, "")
                Return ServerObjectReply
            End If

            Dim NewExportViewModel As New ExportViewModel(Me, True, Nothing, New LKExportViewModel With {.LKExportModel = LKModelItemReply.Model}, False)

            Dim DataLoadReply = Await NewExportViewModel.InitialiseDataloadAsync()

            ServerObjectReply.ReplyObject = NewExportViewModel

            Await SetCurrentListItemAsync(NewExportViewModel)

        End Using

        Return ServerObjectReply
    End Function

    ''' <summary>
    ''' With ClearList False, new lookup items are appended even if an item with the same ExportID
    ''' is already present; RefreshCollectionList runs only when the lookup succeeds.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "",
                                             Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using DataProxy As New ExportProxy(Me.UseMaster, False)

            Dim LKModelListReply = Await DataProxy.ExportLookupAsync(Predicate)

            If Not LKModelListReply.Success Then
                Return LKModelListReply.ToServerReplyContext
            End If

            For Each ExportLKModel In LKModelListReply.ModelList

                ' The reply of InitialiseDataloadAsync is not checked, so one item failing to load
                ' does not stop the loop.
                Dim DataLoadReply = Await New ExportViewModel(Me, True, Nothing, New LKExportViewModel With {.LKExportModel = ExportLKModel}, False).InitialiseDataloadAsync()

            Next

        End Using

        RefreshCollectionList()

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Loads the export definitions of an export query (QueryType 7) into this list, each with
    ''' its full record: those the predicate picks or, with an empty predicate, the one with
    ''' ExportID. A query of another type runs no export, so the list stays empty. The reply
    ''' carries the models loaded.
    ''' </summary>
    Public Async Function LoadExportModels(Predicate As String, ExportID As Guid, QueryType As Integer) As Task(Of ServerModelListReplyContext(Of ExportModel))
        Dim ListReply As New ServerModelListReplyContext(Of ExportModel) With {.ModelList = New List(Of ExportModel)}
        VmList.Clear()
        ' Any QueryType but 7 returns at once with an empty ModelList and no error, after VmList
        ' has already been cleared.
        If QueryType <> 7 Then Return ListReply

        Using DataProxy As New ExportProxy(Me.UseMaster, False)
            Dim ExportIDs As New List(Of Guid)
            ' An empty Predicate means exactly one fetch, for ExportID; otherwise every ExportID
            ' the lookup returns is fetched one by one.
            If Predicate = "" Then
                ExportIDs.Add(ExportID)
            Else
                Dim LKModelListReply = Await DataProxy.ExportLookupAsync(Predicate)
                If Not LKModelListReply.Success Then
                    ListReply.SetError(LKModelListReply.ErrorContext, "")
                    Return ListReply
                End If
                ExportIDs.AddRange(LKModelListReply.ModelList.Select(Function(x) x.ExportID))
            End If

            For Each ID In ExportIDs
                Dim ModelReply = Await DataProxy.GetExportModelAsync(ID)
                ' The first failed fetch ends the call with its error; models already added stay
                ' in the reply and in the list, and RefreshCollectionList is not run.
                If Not ModelReply.Success Then
                    ListReply.SetError(ModelReply.ErrorContext, "")
                    Return ListReply
                End If
                ' A successful fetch that returns no model is skipped silently rather than treated
                ' as an error.
                If ModelReply.Model Is Nothing Then Continue For
                ListReply.ModelList.Add(ModelReply.Model)
                Dim DataLoadReply = Await New ExportViewModel(Me, True, ModelReply.Model, Nothing, False).InitialiseDataloadAsync()
            Next
        End Using

        RefreshCollectionList()
        Return ListReply
    End Function

    ''' <summary>
    ''' With ClearList False, exports already present by ExportID are skipped, so calling it for
    ''' several queries in turn never adds the same export twice. No collection-change notification
    ''' is raised here.
    ''' </summary>
    Public Async Function GetLookupByQueryIDAsync(QueryID As Guid,
                                                  Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using DataProxy As New ExportProxy(Me.UseMaster, False)

            Dim LKModelListReply = Await DataProxy.ExportLookupByQueryIDAsync(QueryID)

            If Not LKModelListReply.Success Then
                Return LKModelListReply.ToServerReplyContext
            End If

            For Each ExportLKModel In LKModelListReply.ModelList

                Dim NewLKExportModel = ExportLKModel

                If Not ClearList Then
                    If VmList.Any(Function(x) x.ExportID = NewLKExportModel.ExportID) Then
                        Continue For
                    End If
                End If

                Dim DataLoadReply = Await New ExportViewModel(Me, True, Nothing, New LKExportViewModel With {.LKExportModel = NewLKExportModel}, False).InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' VmList is cleared only after a successful fetch that returned a model, so a miss or error
    ''' keeps the current list.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim GetReply = Await New ExportProxy(Me.UseMaster, False).GetExportModelAsync(ID)

        If Not GetReply.Success OrElse GetReply.Model Is Nothing Then
            Return GetReply
        End If

        VmList.Clear()

        Dim NewExportViewModel = New ExportViewModel(Me, True, GetReply.Model, Nothing, False)
        Dim DataLoadReply = Await NewExportViewModel.InitialiseDataloadAsync()

        ' Only a standalone collection loads its own lookups; a dependency collection reads them
        ' from the parent.
        If Me.IsDependancyViewModel = False Then

            Me.LookupsLoaded = Await Me.LoadLookupsAsync

        End If


        ' Both names are raised because the filtered list is derived from VmList, so bindings to
        ' either must refresh.
        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")

        Return GetReply

    End Function


#End Region

#Region "Load Methods"

    ''' <summary>
    ''' Paging: an Offset of 0 clears the list before loading, while e.g. Offset 50 with Take 50
    ''' appends the next page to the rows already shown. XperiosViewModel.IncludeArchive decides
    ''' whether archived exports are fetched.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)


        Using DataProxy As New ExportProxy(Me.UseMaster, False)

            Dim GetReply = Await DataProxy.GetExportModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await Me.LoadListAsync(GetReply, Offset = 0)
            Return GetReply.ToServerReplyContext

        End Using

    End Function

    ''' <summary>
    ''' Unlike the lookup loaders, ClearList defaults to False here, so results are appended unless
    ''' the caller asks otherwise.
    ''' </summary>
    Public Async Function GetItemsByQueryIDAsync(QueryID As Guid,
                                                 Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExportModel))

        Dim GetReply = Await New ExportProxy(Me.UseMaster, False).GetExportModelListByQueryIDAsync(QueryID)

        Await Me.LoadListAsync(GetReply, ClearList)

        If Not Me.IsDependancyViewModel Then

            Me.LookupsLoaded = Await Me.LoadLookupsAsync

        End If


        Return GetReply

    End Function

    ''' <summary>
    ''' A failed reply changes nothing: the list is neither cleared nor refreshed, and the caller
    ''' sees the error only through the reply it holds.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ExportModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then

            If ClearList Then
                VmList.Clear()
            End If

            For Each ExportModel In ServerReply.ModelList
                Await (New ExportViewModel(Me, True, ExportModel, Nothing, False)).InitialiseDataloadAsync
            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If
    End Function

    ''' <summary>
    ''' Merges the parent's models into the list by ExportID: a match gets its ItemModel replaced, a
    ''' miss gets a new view model. Items in VmList with no match in ItemList stay as they are. Each
    ''' item then reloads and fetches its linked tables.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of ExportModel)) As Task

        For Each ExportModel In ItemList

            Dim ExportViewModel As ExportViewModel = (From Export In VmList
                                                      Where Export.ExportID = ExportModel.ExportID).FirstOrDefault

            If ExportViewModel Is Nothing Then
                ExportViewModel = New ExportViewModel(Me, True, ExportModel, Nothing, False)
            Else
                ExportViewModel.ItemModel = ExportModel
            End If

            Await ExportViewModel.InitialiseDataloadAsync()
            Await ExportViewModel.GetLinkedTablesAsync

        Next

    End Function

    ''' <summary>
    ''' Runs in fixed stages and stops at the first failed reply, returning it. The stages are:
    ''' pre-process hooks for all items, then before-update hooks for items needing update, then one
    ''' batch save, then a lookup refresh, then sync queueing, then after-update hooks, then
    ''' post-process hooks for all items, and last accepting changes. ObjectStateAction picks which
    ''' states count as needing update.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim MsgSub As New ServerReplyContext
        Dim DataProxy As New ExportProxy(Me.UseMaster, False)
        Dim UpdateList As New List(Of ExportModel)
        Dim DeleteList As New List(Of Guid)

#Region "Dependant Update Pre Processing"

        ' Every item gets its pre-process hook, even one with nothing to save, and a failure here
        ' returns before anything is sent to the server.
        For Each ItemViewModel In VmList

            Dim MsgBefore = Await ItemViewModel.BeforeUpdateProcessUserCodeAsync
            MsgSub = MsgBefore

            If Not MsgSub.Success Then
                Return MsgSub
            End If

        Next

        For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

            Dim MsgBefore = Await ItemViewModel.BeforeUpdateUserCodeAsync
            MsgSub = MsgBefore

            If Not MsgSub.Success Then
                Return MsgSub
            End If

        Next

#End Region

#Region "Load Updates"
        ' All pending models go to the server in one UpdateExportModelListAsync call; when none
        ' qualify, the save, sync and after-update stages are all skipped.
        Dim ExportList As List(Of ExportModel) = (From Export In VmList
                                                  Where Export.ItemModelBase IsNot Nothing AndAlso Export.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                                                  Select Export.ItemModel).ToList

        If ExportList.Count > 0 Then
            Dim LoadReply = Await DataProxy.UpdateExportModelListAsync(ExportList)

            MsgSub = LoadReply
            If Not MsgSub.Success Then
                Return MsgSub
            End If

            If MsgSub.Success Then

                ' After the save, each added or modified item re-reads its lookup record, so its
                ' LKExportViewModel matches the server; a failed or empty lookup just leaves the
                ' old record in place.
                For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

                    Dim LKReply = Await DataProxy.ExportLookupItemAsync(ItemViewModel.ExportID)

                    If LKReply.Success AndAlso ItemViewModel.LKExportViewModel IsNot Nothing AndAlso LKReply.Model IsNot Nothing Then
                        ItemViewModel.LKExportViewModel.LKExportModel = LKReply.Model
                    End If

                Next

            Else
                Return MsgSub
            End If

            'Update SYNC FileQueues (Task Queues)
            'Items MUST BE UPDATED VIA A SINGLE PROCESS ACTION
            For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

                ' Only items whose lookup view model has ModifyProperties set are queued for sync.
                ' Added or modified items are sent as a new ExportModel copying seven fields, and
                ' deleted ones by ExportID only.
                If ItemViewModel.LKExportViewModel IsNot Nothing AndAlso ItemViewModel.LKExportViewModel.ModifyProperties Then

                    If ItemViewModel.ItemModel.IsAddedOrModified Then
                        Dim NewModel = New ExportModel
                        With NewModel
                            .ExportID = ItemViewModel.ExportID
                            .ExportDsc = ItemViewModel.ExportDsc
                            .QueryID = ItemViewModel.QueryID
                            .ExportType = ItemViewModel.ExportType
                            .ExportDefinition = ItemViewModel.ExportDefinition
                            .ExportFileName = ItemViewModel.ExportFileName
                            .Archive = ItemViewModel.Archive
                        End With

                        UpdateList.Add(NewModel)

                    ElseIf ItemViewModel.ItemModelBase.IsDeleted Then
                        DeleteList.Add(ItemViewModel.ExportID)
                    End If

                End If
            Next

            ' Updates are queued before deletes, and each batch is sent only when it is not empty.
            If UpdateList.Count > 0 Then
                Dim SyncReply = Await DataProxy.UpdateExportListToSyncAsync(True, UpdateList)
                MsgSub = SyncReply
                If Not MsgSub.Success Then
                    Return MsgSub
                End If
            End If

            If DeleteList.Count > 0 Then
                Dim SyncReply = Await DataProxy.DeleteExportListToSyncAsync(True, DeleteList)
                MsgSub = SyncReply
                If Not MsgSub.Success Then
                    Return MsgSub
                End If
            End If

#Region "Dependant Update Post Processing"

            ' These filters still read each item's state from before the save, because
            ' AcceptAllChanges is called only at the end of the method.
            For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)

                Dim MsgAfter = Await ItemViewModel.AfterUpdateUserCodeAsync

                MsgSub = MsgAfter

                If Not MsgSub.Success Then
                    Return MsgSub
                End If
            Next

            ' Progress rises by one per call that saved something, not by one per item.
            If RootViewModel IsNot Nothing Then
                RootViewModel.UpdateProgress = RootViewModel.UpdateProgress + 1
            End If

#End Region

        End If
#End Region

#Region "Update Complete Post Processing"

        ' These hooks run for every item, saved or not; the item whose hook fails is marked not
        ' modified before its failure is returned, and the items after it are not processed.
        For Each ItemViewModel In VmList

            Dim MsgAfter = Await ItemViewModel.AfterUpdateProcessUserCodeAsync

            MsgSub = MsgAfter

            If Not MsgSub.Success Then
                ItemViewModel.Modified = False
                Return MsgSub
            End If

        Next

#End Region

        ' ToList takes a snapshot of the matches first, so removing deleted items from VmList does
        ' not change the sequence being walked.
        For Each Item In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            Item.ItemModel.AcceptAllChanges()

            If Item.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(Item)
            End If
        Next

        ' With nothing to save, this is the reply of the last post-process hook, or a new empty
        ' reply when VmList is empty.
        Return MsgSub
    End Function

#End Region

#Region "Load Lookups"

    ''' <summary>
    ''' Always returns True, even when the query lookup fails, in which case QueryLK becomes an
    ''' empty list. Once LookupsLoaded is set, further calls do nothing. A dependency collection
    ''' only sets the flag.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Not Me.LookupsLoaded Then
            If Not Me.IsDependancyViewModel Then

                ' An empty predicate passed to QueryLookupAsync loads every query lookup.
                Dim LoadReply = Await New QueryProxy(Me.UseMaster, False).QueryLookupAsync("")

                Dim ItemList As New List(Of LKQueryViewModel)

                If LoadReply.Success Then
                    For Each LKQueryModel In LoadReply.ModelList
                        ItemList.Add(New LKQueryViewModel With {
                                     .LKQueryModel = LKQueryModel
                                     })
                    Next

                    QueryLK = ItemList

                Else

                    QueryLK = New List(Of LKQueryViewModel)

                End If
                ' Both notifications are raised so that bindings reading the filtered query list
                ' or the query's display name pick up the newly loaded lookups.
                RaisePropertyChanged("AvailableQueryLK")
                RaisePropertyChanged("QueryID_DisplayName")

            End If

            Me.LookupsLoaded = True
        End If

        Return True

    End Function

#End Region

End Class
