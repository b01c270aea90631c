' Wraps teacher qualification models from a data proxy in view models and holds them in the
' inherited vmList for binding. Loaders take a server reply or a caller-supplied list, rebuild the
' items, call SetSelected(-1, True) when the list is non-empty and raise change notices for vmList
' and vmFilteredList. UpdateListAsync sends pending changes in three steps: sync, delete, then a
' full update followed by lookup refreshes, stopping at the first failed step. The parent record
' card's UpdateStages and UpdateProgress counters are bumped so the card can track outstanding and
' finished saves.
Imports Tortenix.Models
Imports System.Collections.ObjectModel

Public Class TeacherQualificationViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of TeacherQualificationViewModel)

#Region "Constructor"
    Public Sub New()
        MyBase.New
    End Sub
    ''' <summary>
    ''' When no ParentViewModel is given, the record card serves as the parent, so ParentViewModel
    ''' is set after ParentRecordCardViewModel in both cases.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel,
                   ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel,
                   Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.ICommonViewModel = Nothing,
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' The list is cleared and rebuilt only when the reply succeeds; on failure the old items stay,
    ''' and SetSelected still runs if they are present.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.TeacherQualificationModel))
        If ServerReply.Success = True Then
            vmList.Clear()
            For Each eItem In ServerReply.ModelList
                Dim item As New TeacherQualificationViewModel(Me, True)
                item.ItemModelBase = eItem
            Next
            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")
        End If

        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' Unlike LoadList, this takes models already in hand, replaces vmList with a fresh collection
    ''' instead of clearing it, and sets ItemModel rather than ItemModelBase.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of Models.TeacherQualificationModel))
        vmList = New ObservableCollection(Of TeacherQualificationViewModel)
        For Each eItem In ItemList
            Dim item As New TeacherQualificationViewModel(Me, True) With {
                .ItemModel = eItem
                }
        Next

        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
        Me.RaisePropertyChanged("vmList")
        Me.RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' The new view model's ID comes from the model's TeacherQualification key, which
    ''' RefreshModifiedItem later matches on.
    ''' </summary>
    Public Function Add(ByVal TeacherQualificationModel As Models.TeacherQualificationModel) As TeacherQualificationViewModel
        Dim item As New TeacherQualificationViewModel(Me, True) With {
        .ID = TeacherQualificationModel.TeacherQualification,
       .ItemModelBase = TeacherQualificationModel
    }
        Return item
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Raising PropertyChanged with an empty name tells bindings that every property of the
        ' matching item may have changed.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub
#End Region

#Region "Does hte view model needs updates"
    ''' <summary>
    ''' The stage count rises by at most one per call however many items are pending, so three
    ''' changed items still add one.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Not ParentRecordCardViewModel Is Nothing Then
            If vmList.Where(Function(x)
                                Return Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted
                            End Function).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#Region "Design Data"
    ''' <summary>
    ''' Builds a collection holding one design-mode item so designers can render the list without a
    ''' server.
    ''' </summary>
    Public Shared ReadOnly Property TeacherQualificationViewModelCollection_DesignMode As TeacherQualificationViewModelCollection
        Get
            Dim VMC As New TeacherQualificationViewModelCollection()

            VMC.vmList.Add(TeacherQualificationViewModel.TeacherQualificationViewModel_DesignMode)

            Return VMC
        End Get
    End Property
#End Region
#End Region

#Region "Load data"
    ''' <summary>
    ''' Fetches one record by ID and shows it as the sole item; if the reply fails or has no model,
    ''' vmList is left untouched.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim ServerReply As Tortenix.Xperios.Core.ServerModelReplyContext(Of Models.TeacherQualificationModel)

        Dim Proxy As New DataProxy.TeacherQualificationProxy
        ServerReply = Await Proxy.GetTeacherQualificationAsync(ID, False)

        If ServerReply.Success = True Then
            If Not ServerReply.Model Is Nothing Then
                vmList.Clear()
                Dim item As New TeacherQualificationViewModel(Me, True)
                item.ItemModelBase = ServerReply.Model
                ' Dependent collections rely on their parent to load lookups, so only standalone
                ' ones load them here.
                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookups()
                End If

                SetSelected(-1, True)
                Me.RaisePropertyChanged("vmList")
                Me.RaisePropertyChanged("vmFilteredList")
            End If
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' The reply is returned whether or not it succeeded, letting the caller inspect Success after
    ''' LoadList has applied it.
    ''' </summary>
    Public Async Function GetItemsByTeacherID(ByVal TeacherID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.TeacherQualificationModel))
        Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Models.TeacherQualificationModel)

        Dim Proxy As New DataProxy.TeacherQualificationProxy
        ServerReply = Await Proxy.GetTeacherQualificationByTeacherIDAsync(TeacherID, False)

        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function
#End Region

#Region "Save data"
    Public Async Function UpdateListAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim ServerReply As New Tortenix.Xperios.Core.ServerReplyContext
        Dim Proxy As New DataProxy.TeacherQualificationProxy

        Dim SyncList As New List(Of Models.syncTeacherQualificationModel)
        Dim DeletedList As New List(Of Guid)

        ' Only items whose model is added, modified or deleted take part. An item with a modified
        ' lookup goes to the sync list even if it is also deleted, because the ElseIf is never
        ' reached for it.
        For Each item In vmList.Where(Function(x)
                                          Return Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted
                                      End Function)

            If (Not item.LKTeacherQualificationViewModel Is Nothing AndAlso item.LKTeacherQualificationViewModel.ModifyProperties = True) Then
                Dim eSyncItem As New Models.syncTeacherQualificationModel
                With eSyncItem
                    .TeacherQualification = item.TeacherQualification
                    .TeacherID = item.TeacherID
                    .QualificationDsc = item.QualificationDsc
                End With
                SyncList.Add(eSyncItem)
            ElseIf item.ItemModelBase.IsDeleted Then
                DeletedList.Add(item.TeacherQualification)
            End If
        Next

        ' Sync runs before delete, and each step returns its failed reply at once so later steps
        ' are skipped.
        If SyncList.Count > 0 Then
            ServerReply = Await Proxy.UpdateTeacherQualificationListToSyncAsync(True, SyncList, False)
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        End If

        If DeletedList.Count > 0 Then
            ServerReply = Await Proxy.DeleteTeacherQualificationListToSyncAsync(True, DeletedList, False)
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        End If


        ' Every changed item is sent here, including those already synced or deleted above. For
        ' example, one lookup-modified item, one deleted item and one plain edit give sync and
        ' delete lists of one each and an update list of three.
        Dim UpdatedList = (From Code In vmList
                           Where Not Code.ItemModelBase Is Nothing AndAlso Code.ItemModelBase.IsAddedOrModifiedOrDeleted
                           Select Code.ItemModel).ToList

        If UpdatedList.Count > 0 Then
            ServerReply = Await Proxy.UpdateTeacherQualificationListAsync(UpdatedList, False)
            If ServerReply.Success = True Then
                ' After a successful update, each added or modified item's lookup model is
                ' refetched by its key so displayed lookup text matches the server.
                Dim DepList = vmList.Where(Function(x)
                                               Return Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified
                                           End Function)

                For Each StItm In DepList
                    Dim LookupServerReply As Models.ServerLKModelReplyContext(Of Models.LKTeacherQualificationModel) = Await Proxy.TeacherQualificationLookupItemAsync(StItm.TeacherQualification, False)
                    If LookupServerReply.Success AndAlso Not StItm.LKTeacherQualificationViewModel Is Nothing Then
                        StItm.LKTeacherQualificationViewModel.LKTeacherQualificationModel = LookupServerReply.Model
                    End If
                Next
            End If

            ' Progress rises once per save that had changes, even if the update reply failed.
            If Not ParentRecordCardViewModel Is Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If


        Return ServerReply
    End Function
#End Region

#Region "Lookups"
    ''' <summary>
    ''' Nothing needs loading, so this reports success at once, and callers set LookupsLoaded to
    ''' True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
