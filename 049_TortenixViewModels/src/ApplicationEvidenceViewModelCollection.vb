' Wraps a list of application evidence records as view models for binding, filled either from
' server replies or from a list the caller passes in. Server loads go through
' ApplicationEvidenceProxy, then refill vmList, call SetSelected and raise change notices for
' vmList and vmFilteredList. Added, modified or deleted items are counted against the parent
' record card's UpdateStages and later sent back in one batch by UpdateListAsync. Lookups are
' loaded only when the collection is not a dependency view model.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core

Public Class ApplicationEvidenceViewModelCollection : Inherits ListBaseViewModelCollection(Of ApplicationEvidenceViewModel)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)

        ' When no separate parent is given, the record card doubles as the parent view model.
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If (ParentViewModel Is Nothing) Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If


        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' The list is cleared only on a successful reply, so a failed reply leaves the earlier items
    ''' in place, yet selection is still reset whenever items remain.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ApplicationEvidenceModel))
        If (ServerReply.Success) Then
            vmList.Clear()
            For Each model As ApplicationEvidenceModel In ServerReply.ModelList

                Dim vm As New ApplicationEvidenceViewModel(Me, True) With {
                    .ItemModelBase = model
                    }
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub

    Public Sub LoadDependantList(ItemList As List(Of ApplicationEvidenceModel))

        ' Assigns a new collection instead of clearing the old one, so the change notices at the
        ' end are what point bindings at the new instance.
        vmList = New ObservableCollection(Of ApplicationEvidenceViewModel)

        For Each model As ApplicationEvidenceModel In ItemList

            Dim vm As New ApplicationEvidenceViewModel(Me, True) With {
                .ItemModel = model
                }

        Next

        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub

    ''' <summary>
    ''' The view model's ID is taken from the model's ApplicationEvidence value, which
    ''' RefreshModifiedItem later matches on.
    ''' </summary>
    Function Add(ApplicationEvidenceModel As ApplicationEvidenceModel) As ApplicationEvidenceViewModel

        Dim ApplicationEvidence As New ApplicationEvidenceViewModel(Me, True) With {
            .ID = ApplicationEvidenceModel.ApplicationEvidence,
            .ItemModelBase = ApplicationEvidenceModel
        }

        Return ApplicationEvidence

    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Matches on ID and raises a change notice with an empty name, the WPF convention for
        ' refreshing every bound property of that item.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

    Public Sub IncrementUpdateStages()
        If Not ParentRecordCardViewModel Is Nothing Then
            ' Counts only items whose model is not Nothing and is added, modified or deleted, so
            ' UpdateStages goes up by one only when at least one such item exists.
            If vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count = 0 Then
            Else
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#Region "Designer Support"

    ''' <summary>
    ''' Supplies a collection holding one design-time item for the XAML designer.
    ''' </summary>
    Public Shared ReadOnly Property ApplicationEvidenceViewModelCollection_DesignMode As ApplicationEvidenceViewModelCollection
        Get

            Dim DesignMode As New ApplicationEvidenceViewModelCollection
            DesignMode.vmList.Add(ApplicationEvidenceViewModel.ApplicationEvidenceViewModel_DesignMode)

            Return DesignMode

        End Get
    End Property

#End Region

#Region "AsyncCalls"

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of ApplicationEvidenceModel)

        Dim DataProxy As New ApplicationEvidenceProxy
        ServerReply = Await DataProxy.GetApplicationEvidenceAsync(ID, False)

        ' A failed reply or a reply with no model leaves vmList unchanged, but the reply is still
        ' returned to the caller.
        If ServerReply.Success Then
            If Not ServerReply.Model Is Nothing Then
                vmList.Clear()
                Dim vm As New ApplicationEvidenceViewModel(Me, True)
                vm.ItemModelBase = ServerReply.Model
                If (Not Me.IsDependancyViewModel) Then
                    Me.LookupsLoaded = Await LoadLookups()
                End If
                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If

        Return ServerReply

    End Function

    Public Async Function GetItemsByApplicationLine(ApplicationLine As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationEvidenceModel))
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationEvidenceModel)
        Dim DataProxy As New ApplicationEvidenceProxy
        ServerReply = Await DataProxy.GetApplicationEvidenceByApplicationLineAsync(ApplicationLine, False)
        LoadList(ServerReply)
        ' Lookups load even when the reply failed, since this runs after LoadList whatever the
        ' outcome.
        If (Not Me.IsDependancyViewModel) Then
            Me.LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function

    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim DataProxy As New ApplicationEvidenceProxy
        ' Sends the ItemModel of each changed item, while the filter checks ItemModelBase.
        Dim ModifiedItems As List(Of ApplicationEvidenceModel) = (From ApplicationEvidenceViewModel As ApplicationEvidenceViewModel In vmList
                                                 Where Not ApplicationEvidenceViewModel.ItemModelBase Is Nothing AndAlso ApplicationEvidenceViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted()
                                                 Select ApplicationEvidenceViewModel.ItemModel).ToList

        ' With nothing changed, no server call is made and a fresh default ServerReplyContext is
        ' returned.
        If ModifiedItems.Count > 0 Then
            ServerReply = Await DataProxy.UpdateApplicationEvidenceListAsync(ModifiedItems, False)

            If Not ParentRecordCardViewModel Is Nothing Then
                ' UpdateProgress goes up once the call returns, whether or not the server reports
                ' success.
                ParentRecordCardViewModel.UpdateProgress += 1
            End If

        End If

        Return ServerReply

    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Dim ServerReply As Boolean

        ' Has no lookups to fetch, so it always completes with True.
        ServerReply = Await Task.FromResult(True)

        Return ServerReply

    End Function

#End Region

End Class
