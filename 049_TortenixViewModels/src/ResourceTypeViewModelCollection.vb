' Holds a list of resource type view models and fills it through a ResourceTypeProxy, either with
' every type of a resource group, with one type found by ID, or with a model list handed in by a
' parent. Loading clears or replaces vmList, builds one view model per model with this collection
' as its parent, and raises notices for vmList and vmFilteredList so bindings refresh.
' UpdateListAsync walks the same vmList to send pending additions, changes and deletions back
' through the proxy. It and IncrementUpdateStages report to the parent record card through its
' UpdateStages and UpdateProgress counters. Lookups are loaded only when the collection is not
' marked as a dependency.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Classe generica per la definizione degli oggetti complessi in termini di visualizzazione ed interazione
''' </summary>
''' <remarks></remarks>
Public Class ResourceTypeViewModelCollection : Inherits ListBaseViewModelCollection(Of ResourceTypeViewModel)

#Region " COSTRUTTORI "
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' When no ParentViewModel is given, the record card is used instead. IsDependancyViewModel
    ''' defaults to True, and in that case lookup loading is skipped after server loads.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)
        ' Impostazione valori standard
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel


        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region 'COSTRUTTORI

#Region " METODI "

#Region " POPOLATORI LISTE "
    ''' <summary>
    ''' On a failed reply the existing list is kept and no notices are raised.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ResourceTypeModel))
        If ServerReply.Success Then
            ' Pulizia
            vmList.Clear()

            For Each vmmdl As ResourceTypeModel In ServerReply.ModelList
                Dim viewmodel As ResourceTypeViewModel = New ResourceTypeViewModel(Me, True)
                viewmodel.ItemModelBase = vmmdl
            Next

            ' Risollevamento proprieta'
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        ' Runs outside the Success check, so it acts on whatever vmList holds at this point,
        ' including an old list left by a failed reply.
        If vmList.Count > 0 Then
            Me.SetSelected(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' Unlike LoadList, this assigns a fresh ObservableCollection instead of clearing the old one,
    ''' so any holder of the previous instance keeps the old items. It sets ItemModel rather than
    ''' ItemModelBase and makes no server call.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of ResourceTypeModel))
        ' Pulizia
        vmList = New ObservableCollection(Of ResourceTypeViewModel)

        For Each vmmdl As ResourceTypeModel In ItemList
            Dim viewmodel As ResourceTypeViewModel = New ResourceTypeViewModel(Me, True) With {.ItemModel = vmmdl}
        Next

        If vmList.Count > 0 Then
            Me.SetSelected(-1, True)
        End If

        ' Risollevamento proprieta'
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub
#End Region 'POPOLATORI LISTE

    ' Aggiunta Risorsa
    Public Function Add(ByVal ResourceTypeModel As ResourceTypeModel) As ResourceTypeViewModel
        ' The ID comes from the model's ResourceType key, which is the key RefreshModifiedItem
        ' later matches against.
        Dim viewmodel As ResourceTypeViewModel = New ResourceTypeViewModel(Me, True) With {.ID = ResourceTypeModel.ResourceType, .ItemModelBase = ResourceTypeModel}

        Return viewmodel
    End Function

    ' Refresh della entità' presente nella collezione
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' Individuazione 
        Dim ModifiedViewmodel As ResourceTypeViewModel = (From List In vmList Where List.ID = ID).FirstOrDefault
        ' An ID that matches no item does nothing.
        If ModifiedViewmodel IsNot Nothing Then ModifiedViewmodel.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Adds at most one stage per call, however many items are pending. With three modified items
    ''' and one deleted item, UpdateStages grows by 1; with none it stays the same. Nothing happens
    ''' without a record card.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            If (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub
#End Region 'METODI

#Region " DESIGN MODE "
    ''' <summary>
    ''' Builds a new collection holding one design-time item on each read. It uses the parameterless
    ''' constructor, so no parents are set.
    ''' </summary>
    Public Shared ReadOnly Property ResourceTypeViewModelCollection_DesignMode As ResourceTypeViewModelCollection
        Get
            Dim designmodel As ResourceTypeViewModelCollection = New ResourceTypeViewModelCollection

            designmodel.vmList.Add(ResourceTypeViewModel.ResourceTypeViewModel_DesignMode)

            Return designmodel
        End Get
    End Property
#End Region 'DESIGN MODE

#Region " DB METHODS "

    ''' <summary>
    ''' Recupero Membri collezione da server utilizzando l'ID
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    Public Shadows Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim srvProxy As ResourceTypeProxy = New ResourceTypeProxy
        Dim ServerReply As ServerModelReplyContext(Of ResourceTypeModel)

        ServerReply = Await srvProxy.GetResourceTypeAsync(ID, False)

        If ServerReply.Success Then
            ' vmList is cleared only when the reply succeeds and carries a model. A reply without
            ' a model leaves the current list as it is, and the reply is still returned to the
            ' caller.
            If ServerReply.Model IsNot Nothing Then
                ' Pulizia
                vmList.Clear()

                Dim viewmodel As ResourceTypeViewModel = New ResourceTypeViewModel(Me, True)
                viewmodel.ItemModelBase = ServerReply.Model

                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookups()
                End If

                ' Risollevamento proprieta'
                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If

        Return ServerReply
    End Function

    Public Async Function GetItemsByResourceGroup(ByVal ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of ResourceTypeModel))
        Dim srvProxy As ResourceTypeProxy = New ResourceTypeProxy
        Dim ServerReply As ServerModelListReplyContext(Of ResourceTypeModel)

        ServerReply = Await srvProxy.GetResourceTypeByResourceGroupAsync(ResourceGroup, False)

        LoadList(ServerReply)

        ' Lookups load after LoadList even when the reply failed.
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Update della lista dal server
    ''' </summary>
    ''' <returns></returns>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        ' If no item is pending, no proxy call runs and this default reply is what the caller gets
        ' back.
        Dim ServerReply As ServerReplyContext = New ServerReplyContext
        Dim srvProxy As ResourceTypeProxy = New ResourceTypeProxy

        Dim Changes As List(Of syncResourceTypeModel) = New List(Of syncResourceTypeModel)
        Dim DeletedChanges As List(Of Guid) = New List(Of Guid)

        ' Each pending record goes to at most one of two sync lists. It goes to the sync update
        ' list when its lookup view model flags ModifyProperties; otherwise it goes to the delete
        ' list if it is deleted. A modified record without that flag lands in neither list.
        For Each Record In (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            If Record.LKResourceTypeViewModel IsNot Nothing AndAlso Record.LKResourceTypeViewModel.ModifyProperties Then
                Dim syncmodel As syncResourceTypeModel = New syncResourceTypeModel With {
                    .ResourceType = Record.ResourceType,
                    .ResourceTypeDsc = Record.ResourceTypeDsc,
                    .ResourceGroup = Record.ResourceGroup,
                    .Archive = Record.Archive
                }

                Changes.Add(syncmodel)

            ElseIf Record.ItemModelBase.IsDeleted Then

                DeletedChanges.Add(Record.ResourceType)

            End If
        Next


        ' The sync update runs before the sync delete, and the first failure returns at once.
        ' Every later step, including the full model save, is then skipped.
        If Changes.Count > 0 Then
            ServerReply = Await srvProxy.UpdateResourceTypeListToSyncAsync(True, Changes, False)

            If Not ServerReply.Success Then
                Return ServerReply
            End If
        End If

        If DeletedChanges.Count > 0 Then
            ServerReply = Await srvProxy.DeleteResourceTypeListToSyncAsync(True, DeletedChanges, False)

            If Not ServerReply.Success Then
                Return ServerReply
            End If
        End If

        ' Salvataggio Elementi Complessi aggiunti/modificati 
        Dim NormalChangesList As List(Of ResourceTypeModel) = (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted Select x.ItemModel).ToList

        ' Every pending record is saved again here as a full model, including records already sent
        ' through the sync calls.
        If NormalChangesList.Count > 0 Then
            ServerReply = Await srvProxy.UpdateResourceTypeListAsync(NormalChangesList, False)

            ' Caricamento elementi lookup create
            If ServerReply.Success Then
                ' After a successful save, each added or modified item fetches its lookup model by
                ' ResourceType and stores it on its lookup view model. A failed lookup fetch is
                ' skipped and does not change the returned reply.
                For Each ViewModel In (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim ServerLKReply As ServerLKModelReplyContext(Of LKResourceTypeModel) = Await srvProxy.ResourceTypeLookupItemAsync(ViewModel.ResourceType, False)

                    If ServerLKReply.Success AndAlso ViewModel.LKResourceTypeViewModel IsNot Nothing Then
                        ViewModel.LKResourceTypeViewModel.LKResourceTypeModel = ServerLKReply.Model
                    End If
                Next
            End If

            ' Incremento ParentProgress
            If ParentRecordCardViewModel IsNot Nothing Then
                ' Progress grows by one per save attempt, even when the save reply failed, because
                ' this runs outside the Success check.
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If

        ' The reply returned is the one from the last proxy call made.
        Return ServerReply
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' Nothing is loaded here. It returns an already completed True, so LookupsLoaded becomes
        ' True after every load of a collection that is not a dependency.
        Return Await Task.FromResult(True)
    End Function
#End Region 'DB METHODS

End Class
