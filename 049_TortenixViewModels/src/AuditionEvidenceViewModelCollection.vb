' Holds the audition evidence view models for one parent record card and moves them between the
' screen and the server through AuditionEvidenceProxy. GetItem, GetItemsByAuditionApplicant and
' LoadDependantList fill vmList, reset the selection and raise change notices for vmList and
' vmFilteredList so bindings refresh. UpdateListAsync later pushes changed items back in three
' ordered server calls. It and IncrementUpdateStages report through counters on
' ParentRecordCardViewModel. Lookups are loaded only when the collection is not a dependency of
' another view model.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class AuditionEvidenceViewModelCollection
    Inherits ListBaseViewModelCollection(Of AuditionEvidenceViewModel)

#Region "Constructors"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' When no separate parent view model is given, the record card itself becomes the parent.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        If (IsNothing(ParentViewModel)) Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#End Region 'Constructors

#Region "Properties"

    ''' <summary>
    ''' On a failed reply the current items are kept, yet the selection is still reset if any
    ''' remain.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of AuditionEvidenceModel))
        If ServerReply.Success Then
            vmList.Clear()
            For Each Model As Models.AuditionEvidenceModel In ServerReply.ModelList
                Dim NewViewModel = New AuditionEvidenceViewModel(Me, True) With {.ItemModelBase = Model}
            Next

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

    ''' <summary>
    ''' Replaces vmList with a new collection instead of clearing it, so the vmList notice below is
    ''' what moves bindings to the new instance. Unlike LoadList, items get ItemModel, and the
    ''' selection is set before the notices.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of AuditionEvidenceModel))

        vmList = New ObservableCollection(Of AuditionEvidenceViewModel)

        For Each Model As AuditionEvidenceModel In ItemList
            Dim NewViewModel = New AuditionEvidenceViewModel(Me, True) With {.ItemModel = Model}
        Next
        If vmList.Count > 0 Then SetSelected(-1, True)

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' The new view model takes its ID from the model's AuditionEvidence key.
    ''' </summary>
    Public Function Add(AuditionEvidenceModel As AuditionEvidenceModel) As AuditionEvidenceViewModel

        Dim NewViewModel = New AuditionEvidenceViewModel(Me, True) With {.ID = AuditionEvidenceModel.AuditionEvidence, .ItemModelBase = AuditionEvidenceModel}

        Return NewViewModel

    End Function

    ''' <summary>
    ''' The ID must match an item in vmList; otherwise FirstOrDefault gives Nothing and the next
    ''' line throws a NullReferenceException.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)

        Dim Result = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        Result.RaisePropertyChanged("")

    End Sub

    Public Sub IncrementUpdateStages()

        If Not IsNothing(ParentRecordCardViewModel) Then
            ' Count is used as a Boolean, so any nonzero count passes: with three changed items
            ' UpdateStages still rises by one, not three.
            If vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub

#End Region 'Methods

#Region "Constructors"

    ''' <summary>
    ''' The local vmList shadows the member name, so vmList.vmList is the new collection's own list,
    ''' which ends up holding one design-time item.
    ''' </summary>
    Public Shared ReadOnly Property AuditionEvidenceViewModelCollection_DesignMode As AuditionEvidenceViewModelCollection
        Get
            Dim vmList = New AuditionEvidenceViewModelCollection

            vmList.vmList.Add(AuditionEvidenceViewModel.AuditionEvidenceViewModel_DesignMode)

            Return vmList
        End Get
    End Property

#End Region 'Constructors

#Region "Server Functions"

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim proxy As New DataProxy.AuditionEvidenceProxy
        Dim ServerReply = Await proxy.GetAuditionEvidenceAsync(ID, False)

        ' The reply is returned whether or not it succeeded or carried a model; the list is only
        ' touched when both hold.
        If ServerReply.Success Then
            'NOTE: This can be null. For Consistency requirements
            If Not IsNothing(ServerReply.Model) Then

                vmList.Clear()

                Dim NewViewModel = New AuditionEvidenceViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}

                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookups()
                End If
                SetSelected(-1, True)

                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")

            End If
        End If
        Return ServerReply
    End Function


    Public Async Function GetItemsByAuditionApplicant(AuditionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of AuditionEvidenceModel))

        Dim proxy = New DataProxy.AuditionEvidenceProxy
        Dim ServerReply = Await proxy.GetAuditionEvidenceByAuditionApplicantAsync(AuditionApplicant, False)

        LoadList(ServerReply)

        ' Lookups are loaded even when the server call failed.
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply

    End Function
#End Region 'Server Functions


    ''' <summary>
    ''' Sends changes in a fixed order: sync records first, then sync deletions, then the full
    ''' changed models. A failure in either sync step returns at once and skips the later steps. If
    ''' nothing changed, the freshly constructed ServerReplyContext is returned.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim proxy As New DataProxy.AuditionEvidenceProxy

        Dim syncModelList As New List(Of syncAuditionEvidenceModel)
        Dim deletedItemsSet As New List(Of Guid)

        ' A changed item whose lookup view model has ModifyProperties set goes to the sync list
        ' even if it is deleted. A deleted item without that goes to the delete list. Any other
        ' changed item goes to neither list.
        For Each ViewModel In vmList.Where(Function(x) Not IsNothing(x.ItemModelBase) AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted())
            If Not (IsNothing(ViewModel.LKAuditionEvidenceViewModel)) AndAlso (ViewModel.LKAuditionEvidenceViewModel.ModifyProperties) Then
                Dim Model As New syncAuditionEvidenceModel
                With Model
                    .AuditionEvidence = ViewModel.AuditionEvidence
                    .AuditionApplicant = ViewModel.AuditionApplicant
                    .AuditionEvidenceDsc = ViewModel.AuditionEvidenceDsc
                    .MediaType = ViewModel.MediaType
                    .FileExtension = ViewModel.FileExtension
                    .LinkURL = ViewModel.LinkURL
                    .DateEvidenceProvided = ViewModel.DateEvidenceProvided
                    .Archive = ViewModel.Archive
                End With
                syncModelList.Add(Model)
            ElseIf (ViewModel.ItemModelBase.IsDeleted) Then
                deletedItemsSet.Add(ViewModel.AuditionEvidence)
            End If
        Next

        If syncModelList.Count > 0 Then
            ServerReply = Await proxy.UpdateAuditionEvidenceListToSyncAsync(True, syncModelList, False)
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        End If

        If deletedItemsSet.Count > 0 Then
            ServerReply = Await proxy.DeleteAuditionEvidenceListToSyncAsync(True, deletedItemsSet, False)
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        End If

        ' This list takes every changed item, deleted ones included, whatever the sync steps above
        ' did with them.
        Dim ModelList = vmList.Where(Function(x) Not IsNothing(x.ItemModelBase) AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(AuditionEvidenceViewModel) AuditionEvidenceViewModel.ItemModel).ToList
        If ModelList.Count > 0 Then

            ServerReply = Await proxy.UpdateAuditionEvidenceListAsync(ModelList, False)

            If ServerReply.Success Then

                'Handle new Lookup items
                For Each ViewModel In vmList.Where(Function(x) Not IsNothing(x.ItemModelBase) AndAlso x.ItemModelBase.WasAddedOrModified)

                    ' Each saved item costs its own awaited lookup request, run one after another;
                    ' a failed reply leaves that item's lookup model unchanged.
                    Dim LKReply = Await proxy.AuditionEvidenceLookupItemAsync(ViewModel.AuditionEvidence, False)
                    If (LKReply.Success) Then
                        If Not (IsNothing(ViewModel.LKAuditionEvidenceViewModel)) Then
                            ViewModel.LKAuditionEvidenceViewModel.LKAuditionEvidenceModel = LKReply.Model
                        End If
                    End If
                Next

            End If

            ' UpdateProgress rises whenever there were changed models, even if the update call
            ' failed.
            If Not IsNothing(ParentRecordCardViewModel) Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If

        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Returns an already completed True, so awaiting it never waits.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

End Class
