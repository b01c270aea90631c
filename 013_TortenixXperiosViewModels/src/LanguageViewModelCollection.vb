' Wraps Language records as LanguageViewModel items for list, lookup and single-record screens,
' loading them through LanguageProxy and writing changes back through it. Each load builds one
' LanguageViewModel per server model, passing this collection as its owner, and awaits that item's
' data load before moving on. UpdateListAsync runs a fixed pipeline: pre-update user code, then
' one batch save of changed models, then a refresh of the lookup data for added or modified items,
' then sync-list updates and deletions, then post-update user code, and finally accepting changes
' and dropping deleted items. The root view model's UpdateStages and UpdateProgress counters tie
' this collection into a larger multi-stage save.
Imports System.ComponentModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports VelneNor.SDKCore
Imports Tortenix.Xperios.Core.DataEnums

Public Class LanguageViewModelCollection
    Inherits ListBaseViewModelCollection(Of LanguageViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so a collection built without it is treated as a
    ''' dependant and skips its own lookup loading in GetItemAsync.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        Call Me.InitialiseViewModel()
    End Sub

    Public ReadOnly Property Archive_ColLabel() As String
        Get
            ' A label the user has defined for the column key wins; otherwise the language string
            ' for that key is used, with the English text as its fallback. The other _ColLabel
            ' properties follow the same pattern.
            Dim Result As String = ""
            If Me.UserGetLabelDsc("Archive", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property Language_ColLabel() As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("Language", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Language", "Language")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LanguageCode_ColLabel() As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("LanguageCode", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LanguageCode", "Language Code")
            End If
            Return Result
        End Get
    End Property

    Public ReadOnly Property LanguageDsc_ColLabel() As String
        Get
            Dim Result As String = ""
            If Me.UserGetLabelDsc("LanguageDsc", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("LanguageDsc", "Language")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Adds at most one stage per call, however many items changed, and adds nothing when no item
    ''' is added, modified or deleted or when there is no root view model.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel IsNot Nothing Then
            With Me.VmList
                If .Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                    Me.RootViewModel.UpdateStages += 1
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' When ClearList is False, lookup items are appended to what is already loaded, so repeated
    ''' calls with different predicates build up one combined list.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using Proxy As New DataProxy.LanguageProxy(Me.UseMaster, False)

            Dim ServerReply As ServerLKModelListReplyContext(Of Models.LKLanguageModel) = Await Proxy.LanguageLookupAsync(Predicate)
            ' A failed lookup returns before RefreshCollectionList, so the list may already have
            ' been cleared and left empty.
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext()

            For Each LKLanguageModel As Models.LKLanguageModel In ServerReply.ModelList
                Dim NewVm As New LanguageViewModel(Me, True, Nothing, New LKLanguageViewModel() With {.LKLanguageModel = LKLanguageModel}, False)
                Await NewVm.InitialiseDataloadAsync()
            Next

        End Using

        ' Refreshes the collection while keeping the current record selection instead of resetting
        ' it.
        Call Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.PreserveSetCurrentRecord)

        Return New ServerReplyContext

    End Function

    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Dim Proxy As New DataProxy.LanguageProxy(Me.UseMaster, False)

        Dim ServerReply As ServerModelReplyContext(Of Models.LanguageModel) = Await Proxy.GetLanguageModelAsync(ID)
        ' Both a failed reply and a successful reply with no model return before VmList.Clear, so
        ' the existing list stays as it was.
        If ServerReply.Success = False Then Return ServerReply
        If ServerReply.Model Is Nothing Then Return ServerReply

        Me.VmList.Clear()

        Dim NewVm As New LanguageViewModel(Me, True, ServerReply.Model, Nothing, False)
        Await NewVm.InitialiseDataloadAsync()

        ' Only a top-level collection loads its lookups here; a dependant one relies on its
        ' parent.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Call Me.RaisePropertyChanged("VmList")
        Call Me.RaisePropertyChanged("VmFilteredList")

        Return ServerReply

    End Function

    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        Using Proxy As New DataProxy.LanguageProxy(Me.UseMaster, False)

            Dim ServerReply As ServerModelListReplyContext(Of Models.LanguageModel) = Await Proxy.GetLanguageModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset acts as the paging signal: Offset 0 clears and reloads, while a later page
            ' such as Offset 50 with Take 50 is appended after the first 50 items.
            Await Me.LoadListAsync(ServerReply, ClearList:=(Offset = 0))

            Return ServerReply.ToServerReplyContext()

        End Using

    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.LanguageModel), Optional ByVal ClearList As Boolean = True) As Task
        ' A failed reply leaves the list untouched and raises no change notifications; the caller
        ' still gets the failure from the reply it returns.
        If ServerReply.Success = False Then Return

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        ' Load Model List
        '
        For Each Model As Models.LanguageModel In ServerReply.ModelList
            Dim NewVm As New LanguageViewModel(Me, True, Model, Nothing, False)
            Await NewVm.InitialiseDataloadAsync()
        Next

        Call Me.RaisePropertyChanged("VmList")
        Call Me.RaisePropertyChanged("VmFilteredList")

    End Function

    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of Models.LanguageModel)) As Task

        For Each Item As Models.LanguageModel In ItemList
            ' Items are matched on the Language key. If ItemList holds two models with the same
            ' key, both go to the same view model, and the later one's model is the one kept.
            Dim vm As LanguageViewModel = (From x In Me.VmList Where x.Language = Item.Language).FirstOrDefault
            If vm Is Nothing Then
                ' Doesnt exist so add it and load it.
                vm = New LanguageViewModel(Me, True, Item, Nothing, False)
            Else
                ' Already exists so just update the model 
                vm.ItemModel = Item
            End If
            ' Both new and existing items are reloaded and their linked tables fetched, so an
            ' updated model also refreshes its dependent data.
            Await vm.InitialiseDataloadAsync()
            Await vm.GetLinkedTablesAsync()
        Next

    End Function

    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.Synchronise) As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext
        Dim Proxy As New DataProxy.LanguageProxy(Me.UseMaster, False)
        Dim ItemList As List(Of Models.LanguageModel) = New List(Of Models.LanguageModel)
        Dim ItemIDList As List(Of Guid) = New List(Of Guid)

        ' Process-level user code runs for every item, changed or not, and the first failure stops
        ' the whole update before anything is sent to the server.
        For Each vm As LanguageViewModel In Me.VmList
            ServerReply = Await vm.BeforeUpdateProcessUserCodeAsync()
            If ServerReply.Success = False Then Return ServerReply
        Next

        ' Any UserCode Before processing, which may add or remove records etc.
        '
        For Each vm As LanguageViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await vm.BeforeUpdateUserCodeAsync()
            If ServerReply.Success = False Then Return ServerReply
        Next

        ' Only items whose state needs saving under ObjectStateAction are sent; if none qualify,
        ' the server save, the sync lists and the progress increment are all skipped.
        Dim ModelList As List(Of Models.LanguageModel) = Me.VmList.Where(Function(LanguageViewModel) LanguageViewModel.ItemModelBase IsNot Nothing AndAlso LanguageViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(LanguageViewModel) LanguageViewModel.ItemModel).ToList()
        If ModelList.Count > 0 Then
            ' Update the Model List via the Proxy
            '
            ServerReply = Await Proxy.UpdateLanguageModelListAsync(ModelList)
            If ServerReply.Success = False Then Return ServerReply

            If ServerReply.Success = True Then

                ' Update lookups which have changed
                '
                For Each vm As LanguageViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    ' After a successful save, each added or modified item's lookup model is
                    ' fetched again by its Language key, so display values match what the server
                    ' now holds.
                    Dim Reply As ServerLKModelReplyContext(Of Models.LKLanguageModel) = Await Proxy.LanguageLookupItemAsync(vm.Language)
                    If Reply.Success = True AndAlso vm.LKLanguageViewModel IsNot Nothing AndAlso Reply.Model IsNot Nothing Then
                        vm.LKLanguageViewModel.LKLanguageModel = Reply.Model
                    End If
                Next

            Else
                Return ServerReply
            End If

            ' Update Linked Lists to Sync (WasAdded, Unchanged or Modified), archive if required
            '
            For Each vm As LanguageViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Only items whose lookup view model allows property changes feed the sync lists.
                ' Added or modified items are copied into new models holding four fields, while
                ' deleted items contribute only their key.
                If vm.LKLanguageViewModel IsNot Nothing AndAlso vm.LKLanguageViewModel.ModifyProperties = True Then
                    If vm.ItemModel.IsAddedOrModified() = True Then
                        Dim Model As New Models.LanguageModel()
                        Model.Language = vm.Language
                        Model.LanguageDsc = vm.LanguageDsc
                        Model.LanguageCode = vm.LanguageCode
                        Model.Archive = vm.Archive
                        ItemList.Add(Model)
                    ElseIf vm.ItemModelBase.IsDeleted() = True Then
                        ItemIDList.Add(vm.Language)
                    End If
                End If
            Next

            ' Additions and deletions go in separate calls, and a failed addition call returns
            ' before any deletions are sent.
            If ItemList.Count > 0 Then
                ServerReply = Await Proxy.UpdateLanguageListToSyncAsync(True, ItemList)
                If ServerReply.Success = False Then Return ServerReply
            End If

            If ItemIDList.Count > 0 Then
                ServerReply = Await Proxy.DeleteLanguageListToSyncAsync(True, ItemIDList)
                If ServerReply.Success = False Then Return ServerReply
            End If

            ' Any UserCode After processing, which complete updates or actions based on the sucess of the model.
            '
            For Each vm As LanguageViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                ServerReply = Await vm.AfterUpdateUserCodeAsync()
                If ServerReply.Success = False Then Return ServerReply
            Next

            ' Progress advances once per collection save that actually sent models, not once per
            ' item.
            If Me.RootViewModel IsNot Nothing Then
                Me.RootViewModel.UpdateProgress += 1
            End If

        End If

        ' Any UserCode After processing, which complete updates or actions based on the sucess of the model.
        '
        For Each vm As LanguageViewModel In Me.VmList
            ServerReply = Await vm.AfterUpdateProcessUserCodeAsync()
            ' On the first failure, that item's Modified flag is cleared and the remaining items
            ' get no post-process call and no AcceptAllChanges.
            If ServerReply.Success = False Then
                vm.Modified = False
                Return ServerReply
            End If
        Next

        ' Accept any changes for successful updates
        '
        For Each vm As LanguageViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
            vm.ItemModel.AcceptAllChanges()
            If vm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                Me.VmList.Remove(vm)
            End If
        Next

        ' Returns the last reply assigned, which may come from user code, from the proxy, or from
        ' the context created at the start when nothing else replaced it.
        Return ServerReply

    End Function

#Region " Lookup List "

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Language has no lookups of its own to load, so this always reports success, and a
        ' top-level GetItemAsync sets LookupsLoaded to True.
        Return Await Task.FromResult(True)
    End Function

    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of LanguageViewModel))

        Dim LookupReply As New ServerObjectReplyContext(Of LanguageViewModel)
        Using Proxy As New DataProxy.LanguageProxy(Me.UseMaster, False)

            Dim Reply As ServerLKModelReplyContext(Of Models.LKLanguageModel) = Await Proxy.LanguageLookupItemAsync(ID)
            ' The error from the proxy reply is copied into the typed reply, and ReplyObject is
            ' left unset.
            If Reply.Success = False Then
                LookupReply.SetError(Reply.ErrorContext, "")
                Return LookupReply
            End If

            Dim vm As New LanguageViewModel(Me, True, Nothing, New LKLanguageViewModel() With {.LKLanguageModel = Reply.Model}, False)
            Dim Reply2 As ServerReplyContext = Await vm.InitialiseDataloadAsync()
            LookupReply.ReplyObject = vm

            ' The looked-up item also becomes the current item in this collection, as well as
            ' being returned to the caller.
            Await Me.SetCurrentListItemAsync(vm)

        End Using

        Return LookupReply

    End Function

#End Region

End Class
