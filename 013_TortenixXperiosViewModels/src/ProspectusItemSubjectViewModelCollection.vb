' Holds the subject rows of a prospectus item as a list of ProspectusItemSubjectViewModel entries,
' loaded either as full models or as lighter lookup rows from ProspectusItemSubjectProxy. Loaders
' either clear VmList first or append to it, and several skip keys that are already present.
' UpdateListAsync is the save path: user-code hooks run first, then one list update, lookup
' refreshes, the sync update and delete calls, and the after-update hooks, and finally changes are
' accepted and deleted rows are dropped. When IsDependancyViewModel is set, the subject lookups
' come from the parent view model rather than being loaded here. That is why LoadLookupsAsync only
' queries the server for a standalone collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ModelEnums
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ProspectusItemSubjectViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemSubjectViewModel)

    ''' <summary>
    ''' Backing store for SubjectLK. It is read only when this collection is not a dependency, and
    ''' it is filled by LoadLookupsAsync.
    ''' </summary>
    Private m_SubjectLK As List(Of LKSubjectViewModel)

#Region "Constructors"

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so unless a caller passes False, lookups are read
    ''' from ParentViewModel by name. The root, parent and flags are set before InitialiseViewModel
    ''' runs.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False

        InitialiseViewModel()
    End Sub

#End Region

#Region "IWinnowDBScreen"

    Public ReadOnly Property ProspectusItem_ColLabel() As String
        Get
            Dim csFieldLabel As String = ""
            ' A user-defined label wins. When UserGetLabelDsc returns False, the language string
            ' is used, with "Prospectus Item" as its default text.
            If Not UserGetLabelDsc("ProspectusItem", csFieldLabel) Then
                csFieldLabel = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            End If
            Return csFieldLabel
        End Get
    End Property

    Public ReadOnly Property ProspectusItemSubject_ColLabel() As String
        Get
            Dim csFieldLabel As String = ""
            ' Same fallback as the other labels: a user label first, then the language string with
            ' a readable default.
            If Not UserGetLabelDsc("ProspectusItemSubject", csFieldLabel) Then
                csFieldLabel = XperiosLanguage.GetLanguageString("ProspectusItemSubject", "Prospectus Item Subject")
            End If
            Return csFieldLabel
        End Get
    End Property

    Public ReadOnly Property Subject_ColLabel() As String
        Get
            Dim csFieldLabel As String = ""
            ' Same fallback again, keyed on "Subject".
            If Not UserGetLabelDsc("Subject", csFieldLabel) Then
                csFieldLabel = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return csFieldLabel
        End Get
    End Property

    ''' <summary>
    ''' If any of the Items need updating - add 1 to updatestages to allow for DB Calls
    ''' </summary>
    Public Overloads Sub IncrementUpdateStages()
        ' Adds at most one stage however many rows are dirty. For example, three modified rows and
        ' one deleted row still add 1. UpdateListAsync likewise adds only 1 to UpdateProgress, and
        ' only when the list update runs.
        If Me.RootViewModel IsNot Nothing Then
            If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count() <> 0 Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#End Region

#Region "Lookups"

    Public Property SubjectLK As System.Collections.Generic.List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel Then
                ' In dependency mode the list is fetched from the parent by the property name
                ' "SubjectLK". The setter below still writes only m_SubjectLK, so a value set here
                ' is not what this getter returns.
                Return Me.ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
            Else
                Return m_SubjectLK
            End If
        End Get
        Set(ByVal value As List(Of LKSubjectViewModel))
            m_SubjectLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableSubjectLK As System.Collections.Generic.List(Of LKSubjectViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
            Else
                ' A standalone collection filters its own SubjectLK through FilterLookup on the
                ' "Subject" field. A dependent one takes the parent's already filtered list.
                Return Me.FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            End If
        End Get
    End Property


    Public Async Function GetLookupBySubjectAsync(ByVal Subject As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' With ClearList True the list is emptied before the server call, so a failed call leaves
        ' it empty rather than unchanged.
        If ClearList Then Me.VmList.Clear()

        Using SD = New ProspectusItemSubjectProxy(Me.UseMaster, False)

            Dim lkServerReply = Await SD.ProspectusItemSubjectLookupBySubjectAsync(Subject)

            ' On failure the proxy's error is passed back. On success a fresh ServerReplyContext
            ' is returned instead of the proxy reply.
            If Not lkServerReply.Success Then Return lkServerReply.ToServerReplyContext()

            For Each lkModel In lkServerReply.ModelList
                ' When appending, a lookup row whose ProspectusItemSubject key is already in
                ' VmList is skipped, so repeated calls do not duplicate rows.
                If Not ClearList AndAlso Me.VmList.Any(Function(x) x.ProspectusItemSubject = lkModel.ProspectusItemSubject) Then Continue For

                ' The row is built from the lookup model only; the full model argument is Nothing.
                Await New ProspectusItemSubjectViewModel(Me, True, Nothing, New LKProspectusItemSubjectViewModel() With {.LKProspectusItemSubjectModel = lkModel}, False).InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext()
    End Function

#End Region

#Region "Item Methods"

    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim SD = New ProspectusItemSubjectProxy(Me.UseMaster, False)
        Dim serverReply = Await SD.GetProspectusItemSubjectModelAsync(ID)
        ' The list is cleared only after a successful fetch that returned a model, so a failed or
        ' empty fetch keeps the current rows.
        If Not serverReply.Success OrElse serverReply.Model Is Nothing Then
            Return serverReply
        End If

        Me.VmList.Clear()
        Await New ProspectusItemSubjectViewModel(Me, True, serverReply.Model, Nothing, False).InitialiseDataloadAsync()

        If Not Me.IsDependancyViewModel Then
            ' Only a standalone collection loads its own lookups. LoadLookupsAsync returns at once
            ' if they are already loaded.
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Me.RaisePropertyChanged("VmList")
        Me.RaisePropertyChanged("VmFilteredList")

        Return serverReply
    End Function

#End Region

#Region "Collection Methods"

    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        Using SD = New ProspectusItemSubjectProxy(Me.UseMaster, False)
            Dim serverReply = Await SD.GetProspectusItemSubjectModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Offset 0 is treated as the first page and replaces the list. Any other offset
            ' appends the page; for example, Offset 50 with Take 50 adds rows 51 to 100 after the
            ' existing ones.
            Await Me.LoadListAsync(serverReply, (Offset = 0))

            Return serverReply.ToServerReplyContext()
        End Using

    End Function

    Public Async Function GetItemsByProspectusItemAsync(ByVal ProspectusItem As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemSubjectModel))

        Dim SD = New ProspectusItemSubjectProxy(Me.UseMaster, False)

        Dim serverReply = Await SD.GetProspectusItemSubjectModelListByProspectusItemAsync(ProspectusItem)

        ' ClearList defaults to False here, and LoadListAsync does not check for duplicates, so
        ' calling this twice for the same item adds its rows twice.
        Await Me.LoadListAsync(serverReply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        ' The raw proxy reply is returned even on failure. In that case LoadListAsync has left
        ' VmList untouched.
        Return serverReply
    End Function

    Public Async Function GetItemsBySubjectAsync(ByVal Subject As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemSubjectModel))

        Dim SD = New ProspectusItemSubjectProxy(Me.UseMaster, False)

        Dim serverReply = Await SD.GetProspectusItemSubjectModelListBySubjectAsync(Subject)

        ' Same append-by-default behaviour as GetItemsByProspectusItemAsync, keyed on the subject
        ' instead.
        Await Me.LoadListAsync(serverReply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return serverReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ProspectusItemSubjectModel), Optional ByVal ClearList As Boolean = True) As Threading.Tasks.Task

        ' A failed reply changes nothing, and no property change is raised for it.
        If ServerReply.Success Then
            If ClearList Then
                Me.VmList.Clear()
            End If

            For Each loopModel In ServerReply.ModelList
                Await New ProspectusItemSubjectViewModel(Me, True, loopModel, Nothing, False).InitialiseDataloadAsync()
            Next

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Used by the Top level item to Add or update the items returned
    ''' </summary>
    ''' <param name="ItemList"></param>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ProspectusItemSubjectModel)) As Task

        Dim ProspectusItemSubjectVM As ProspectusItemSubjectViewModel
        For Each ItemModel In ItemList
            ' Each incoming model is matched to an existing row by its ProspectusItemSubject key.
            ' Rows already in VmList with no match in ItemList are left as they are.
            ProspectusItemSubjectVM = Me.VmList.Where(Function(x) x.ProspectusItemSubject = ItemModel.ProspectusItemSubject).FirstOrDefault()

            If ProspectusItemSubjectVM Is Nothing Then
                ProspectusItemSubjectVM = New ProspectusItemSubjectViewModel(Me, True, ItemModel, Nothing, False)
            Else
                ' An existing row keeps its view model and takes the new model, so bindings to
                ' that row survive the reload.
                ProspectusItemSubjectVM.ItemModel = ItemModel
            End If

            Await ProspectusItemSubjectVM.InitialiseDataloadAsync()

            ' Both new and reused rows are initialised and then load their linked tables. The
            ' replies of both calls are not checked.
            Await ProspectusItemSubjectVM.GetLinkedTablesAsync()

        Next

    End Function

#End Region


#Region "Update Methods"


    ''' <summary>
    ''' The default ObjectStateAction is passed to IsUpdateRequired to decide which rows take part
    ''' in the save.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = CType(7, ObjectStateActionEnum)) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerReplyContext = New ServerReplyContext()

        Dim SD = New ProspectusItemSubjectProxy(Me.UseMaster, False)
        Dim ProspectusItemSubjectModels As New List(Of ProspectusItemSubjectModel)
        Dim ProspectusItemSubjectDeletes As New List(Of Guid)

        ' Every row gets its process hook, dirty or not. Any failure aborts before anything is
        ' sent to the server.
        For Each loopVM In Me.VmList
            ServerReply = Await loopVM.BeforeUpdateProcessUserCodeAsync()
            If Not ServerReply.Success Then Return ServerReply
        Next

        ' The per-item hook runs only for rows that need saving, and it can also stop the save
        ' before the server call.
        For Each loopVM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await loopVM.BeforeUpdateUserCodeAsync()
            If Not ServerReply.Success Then Return ServerReply
        Next

        Dim CurrentData As List(Of ProspectusItemSubjectModel)
        ' Only the models of rows needing an update are sent. An empty selection skips all server
        ' work down to the process hooks that follow.
        CurrentData = Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)) _
                                                .Select(Function(ProspectusItemSubjectViewModel) ProspectusItemSubjectViewModel.ItemModel) _
                                                .ToList()

        If CurrentData.Count > 0 Then
            ServerReply = Await SD.UpdateProspectusItemSubjectModelListAsync(CurrentData)

            If Not ServerReply.Success Then Return ServerReply

            If ServerReply.Success Then
                Dim lkServerReply As ServerLKModelReplyContext(Of LKProspectusItemSubjectModel)
                For Each loopVM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    ' After a successful save, each added or modified row re-reads its lookup row
                    ' from the server so displayed lookup values match what was stored. A failed
                    ' or empty lookup reply leaves the old lookup model in place.
                    lkServerReply = Await SD.ProspectusItemSubjectLookupItemAsync(loopVM.ProspectusItemSubject)
                    If lkServerReply.Success AndAlso loopVM.LKProspectusItemSubjectViewModel IsNot Nothing Then
                        If lkServerReply.Model IsNot Nothing Then
                            loopVM.LKProspectusItemSubjectViewModel.LKProspectusItemSubjectModel = lkServerReply.Model
                        End If
                    End If
                Next

                Dim ProspectusItemSubjectModel As ProspectusItemSubjectModel

                For Each loopModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                    ' Only rows whose lookup view model reports ModifyProperties feed the sync
                    ' calls. Added or modified rows send a new model carrying just the key,
                    ' ProspectusItem and Subject, while deleted rows send only their key.
                    If loopModel.LKProspectusItemSubjectViewModel IsNot Nothing AndAlso loopModel.LKProspectusItemSubjectViewModel.ModifyProperties Then
                        If loopModel.ItemModel.IsAddedOrModified() Then
                            ProspectusItemSubjectModel = New ProspectusItemSubjectModel()
                            ProspectusItemSubjectModel.ProspectusItemSubject = loopModel.ProspectusItemSubject
                            ProspectusItemSubjectModel.ProspectusItem = loopModel.ProspectusItem
                            ProspectusItemSubjectModel.Subject = loopModel.Subject
                            ProspectusItemSubjectModels.Add(ProspectusItemSubjectModel)
                        ElseIf loopModel.ItemModelBase.IsDeleted() Then
                            ProspectusItemSubjectDeletes.Add(loopModel.ProspectusItemSubject)
                        End If
                    End If
                Next

                If ProspectusItemSubjectModels.Count > 0 Then
                    ' Sync updates are sent before sync deletes. A failure in either returns at
                    ' once, and nothing here undoes the list update already made above.
                    ServerReply = Await SD.UpdateProspectusItemSubjectListToSyncAsync(True, ProspectusItemSubjectModels)

                    If Not ServerReply.Success Then
                        Return ServerReply
                    End If
                End If

                If ProspectusItemSubjectDeletes.Count > 0 Then
                    ServerReply = Await SD.DeleteProspectusItemSubjectListToSyncAsync(True, ProspectusItemSubjectDeletes)

                    If Not ServerReply.Success Then
                        Return ServerReply
                    End If

                End If

                ' After-update hooks run for rows the save added, modified or deleted. A failing
                ' hook stops the save before changes are accepted.
                For Each loopVM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                    ServerReply = Await loopVM.AfterUpdateUserCodeAsync()
                    If Not ServerReply.Success Then Return ServerReply
                Next

                If Me.RootViewModel IsNot Nothing Then
                    ' Matches the single stage added by IncrementUpdateStages, so root progress
                    ' advances once for this collection.
                    Me.RootViewModel.UpdateProgress += 1
                End If
            Else
                Return ServerReply
            End If
        End If

        For Each loopVM In Me.VmList
            ' Process hooks run for every row, even when nothing was saved. On a failure that
            ' row's Modified flag is cleared before returning, and acceptance below is skipped.
            ServerReply = Await loopVM.AfterUpdateProcessUserCodeAsync()
            If Not ServerReply.Success Then
                loopVM.Modified = False
                Return ServerReply
            End If
        Next

        'Now go through and confirm the updates
        For Each loopVM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
            ' The selection is copied with ToList because rows are removed from VmList inside this
            ' loop. A row whose state still reads Deleted after accepting its changes is dropped
            ' from the list.
            loopVM.ItemModel.AcceptAllChanges()
            If loopVM.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Me.VmList.Remove(loopVM)
            End If
        Next

        Return ServerReply
    End Function

#End Region

#Region "Lookups"
    ''' <summary>
    ''' Ensure the deependant lookups are loaded here
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function LoadLookupsAsync() As System.Threading.Tasks.Task(Of Boolean)

        ' Guards against reloading. The flag is set at the end even when the subject lookup fails,
        ' so a failed load is not retried by later calls.
        If Me.LookupsLoaded Then Return True

        'If This is a dependency -We are loading a sublist of a root item
        'In this case - we do not want to reload the list every time we come through ie - Do not want to refresh EVERY subj lk when row selected
        If Not Me.IsDependancyViewModel Then
            Dim SD = New SubjectProxy(Me.UseMaster, False)
            ' An empty predicate asks for the subject lookup without a filter. A failed reply
            ' leaves SubjectLK as an empty list rather than Nothing.
            Dim SubjectLKServerReply = Await SD.SubjectLookupAsync("")

            Dim List = New List(Of LKSubjectViewModel)()

            If SubjectLKServerReply.Success Then
                For Each lkModel In SubjectLKServerReply.ModelList
                    List.Add(New LKSubjectViewModel() With {.LKSubjectModel = lkModel})
                Next
                Me.SubjectLK = List
            Else
                Me.SubjectLK = New List(Of LKSubjectViewModel)()
            End If

            ' Both notifications are raised because AvailableSubjectLK is computed from SubjectLK
            ' and displayed subject names depend on it.
            Me.RaisePropertyChanged("AvailableSubjectLK")
            Me.RaisePropertyChanged("Subject_DisplayName")
        End If

        Me.LookupsLoaded = True

        Return True
    End Function

    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of ProspectusItemSubjectViewModel))
        Dim retVal = New ServerObjectReplyContext(Of ProspectusItemSubjectViewModel)()

        Using SD = New ProspectusItemSubjectProxy(Me.UseMaster, False)

            Dim serverReply = Await SD.ProspectusItemSubjectLookupItemAsync(ID)
            If serverReply.Success Then
                ' The row is built from the lookup model alone and becomes the current list item.
                ' Its initialisation reply does not change the result.
                Dim NewItem = New ProspectusItemSubjectViewModel(Me, True, Nothing, New LKProspectusItemSubjectViewModel() With {.LKProspectusItemSubjectModel = serverReply.Model}, False)

                Dim ServerReply2 = Await NewItem.InitialiseDataloadAsync()

                retVal.ReplyObject = NewItem

                Await Me.SetCurrentListItemAsync(NewItem)
            Else
                ' On failure the returned context carries the proxy's error, and ReplyObject stays
                ' unset.
                retVal.SetError(serverReply.ErrorContext, "")
            End If

        End Using

        Return retVal
    End Function

    ''' <summary>
    ''' Overload for GetLookupListAsync
    ''' </summary>
    ''' <returns></returns>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Unlike the other lookup loaders there is no duplicate check here. With ClearList False,
        ' rows already present can be added again.
        If ClearList Then Me.VmList.Clear()

        Using SD = New ProspectusItemSubjectProxy(Me.UseMaster, False)

            Dim lkServerReply = Await SD.ProspectusItemSubjectLookupAsync(Predicate)
            If Not lkServerReply.Success Then Return lkServerReply.ToServerReplyContext()

            For Each lkModel In lkServerReply.ModelList
                Await New ProspectusItemSubjectViewModel(Me, True, Nothing, New LKProspectusItemSubjectViewModel() With {.LKProspectusItemSubjectModel = lkModel}, False).InitialiseDataloadAsync()
            Next

        End Using

        ' Reached only on success. It refreshes the list and makes sure a current record is set,
        ' while an early failure return leaves the list as cleared or as it was.
        Me.RefreshCollectionList(SetCurrentRecordEnum.EnsureCurrentRecord)

        Return New ServerReplyContext()
    End Function

    Public Async Function GetLookupByProspectusItemAsync(ByVal ProspectusItem As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()

        Using SD = New ProspectusItemSubjectProxy(Me.UseMaster, False)

            Dim lkServerReply = Await SD.ProspectusItemSubjectLookupByProspectusItemAsync(ProspectusItem)

            If Not lkServerReply.Success Then Return lkServerReply.ToServerReplyContext()

            For Each lkModel In lkServerReply.ModelList
                ' Same append rule as GetLookupBySubjectAsync: when not clearing, rows whose key
                ' is already present are skipped.
                If Not ClearList AndAlso Me.VmList.Any(Function(x) x.ProspectusItemSubject = lkModel.ProspectusItemSubject) Then Continue For

                Await New ProspectusItemSubjectViewModel(Me, True, Nothing, New LKProspectusItemSubjectViewModel() With {.LKProspectusItemSubjectModel = lkModel}, False).InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' The item's subject row for one subject of the source list (a subject dropped on the item),
    ''' read from the lookups; Nothing when the item holds none. A virtual row is read without
    ''' being put in the list.
    ''' </summary>
    Public Async Function GetLookupBySourceListChildAsync(ByVal ProspectusItem As Guid, ByVal Subject As Guid, Optional ByVal Virtual As Boolean = False) As Task(Of ProspectusItemSubjectViewModel)
        Using SD = New ProspectusItemSubjectProxy(Me.UseMaster, False)
            Dim lkServerReply = Await SD.ProspectusItemSubjectLookupByProspectusItemAsync(ProspectusItem)
            ' A failed reply and a missing subject both give Nothing, so callers cannot tell them
            ' apart.
            If Not lkServerReply.Success Then Return Nothing
            ' If the item holds the same subject twice, the first lookup row returned is used.
            Dim lkModel = lkServerReply.ModelList.FirstOrDefault(Function(x) x.Subject = Subject)
            If lkModel Is Nothing Then Return Nothing
            ' The second argument is Not Virtual, so a virtual request passes False. Unlike the
            ' other loaders, InitialiseDataloadAsync is not called on the returned row.
            Return New ProspectusItemSubjectViewModel(Me, Not Virtual, Nothing, New LKProspectusItemSubjectViewModel() With {.LKProspectusItemSubjectModel = lkModel}, False)
        End Using
    End Function

#End Region

End Class
