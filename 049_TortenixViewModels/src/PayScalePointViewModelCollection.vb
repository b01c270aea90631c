' Presents a list of pay scale point view models, loads them through PayScalePointProxy and saves
' their changes back. Loading fills vmList, either from a server reply or from a list of models
' passed in, then raises change notices for vmList and vmFilteredList so bound views refresh.
' Saving first sends sync updates and deletions, then the full list of changed models, and then
' reloads lookups for items that were added or modified. The parent record card is used as a
' counter target for update stages and progress.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


Public Class PayScalePointViewModelCollection
    Inherits ListBaseViewModelCollection(Of PayScalePointViewModel)


    Public Sub New()

    End Sub

    ''' <summary>
    ''' When no ParentViewModel is given, the record card also acts as the general parent, so
    ''' ParentViewModel is never left unset by this constructor.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#Region "Methods"

    ''' <summary>
    ''' On a failed reply the current list is kept as it is. The Count check still runs, so old
    ''' items can still be reselected.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of PayScalePointModel))
        If ServerReply.Success Then
            vmList.Clear()
            ' The loop never adds vm to vmList itself; it passes Me as the owner to each new view
            ' model.
            For Each model As PayScalePointModel In ServerReply.ModelList
                Dim vm As New PayScalePointViewModel(Me, True)
                vm.ItemModelBase = model
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then
            Me.SetSelected(-1)
        End If
    End Sub

    Public Sub LoadDependantList(ByVal ItemList As List(Of PayScalePointModel))

        ' Replaces the collection instance instead of clearing it, so bindings only see the new
        ' list through the notices raised below.
        vmList = New ObservableCollection(Of PayScalePointViewModel)()

        For Each model As PayScalePointModel In ItemList
            Dim vm As New PayScalePointViewModel(Me, True) With {.ItemModel = model}
        Next
        If vmList.Count > 0 Then
            Me.SetSelected(-1)
        End If

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' The ID comes from the model's PayScalePoint key, so RefreshModifiedItem can later find this
    ''' item by that Guid.
    ''' </summary>
    Public Function Add(ByVal PayScalePointModel As PayScalePointModel) As PayScalePointViewModel

        Dim vm As PayScalePointViewModel

        vm = New PayScalePointViewModel(Me, True)
        vm.ID = PayScalePointModel.PayScalePoint
        vm.ItemModelBase = PayScalePointModel

        Return vm
    End Function

    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        ' If no item has this ID, the null-conditional call does nothing. If several match, only
        ' the first is refreshed.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault?.RaisePropertyChanged()
    End Sub

    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            ' The Count is used as a Boolean: any nonzero count is true. Three changed items still
            ' add only one stage.
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a new collection holding one design-time item on every read, for use by designers.
    ''' </summary>
    Public Shared ReadOnly Property PayScalePointViewModelCollection_DesignMode As PayScalePointViewModelCollection
        Get
            Dim PayScalePointViewModelCollection As New PayScalePointViewModelCollection
            PayScalePointViewModelCollection.vmList.Add(PayScalePointViewModel.PayScalePointViewModel_DesignMode)
            Return PayScalePointViewModelCollection

        End Get
    End Property

#Region "DB Interaction"

    ''' <summary>
    ''' The list is rebuilt only when the reply succeeds and carries a model. The reply is returned
    ''' either way, so callers must check Success.
    ''' </summary>
    Public Overloads Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of PayScalePointModel)
        Dim PayScalePointProxy1 As New PayScalePointProxy()

        ServerReply = Await PayScalePointProxy1.GetPayScalePointAsync(ID, False)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()
                Dim vm As New PayScalePointViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookups()
                End If
                Me.SetSelected(-1)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return ServerReply

    End Function

    Public Overloads Async Function GetItemsByPayScale(ByVal PayScale As System.Guid) As Task(Of ServerModelListReplyContext(Of PayScalePointModel))
        Dim ServerReply As ServerModelListReplyContext(Of PayScalePointModel)
        Dim PayScalePointProxy1 As New PayScalePointProxy()

        ServerReply = Await PayScalePointProxy1.GetPayScalePointByPayScaleAsync(PayScale, False)
        LoadList(ServerReply)
        ' Lookups load even if the fetch failed. Dependency collections skip them, leaving lookup
        ' loading to their owner.
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply

    End Function

    Public Overloads Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim PayScalePointProxy As New PayScalePointProxy

        ' Example: A is modified and its lookup has ModifyProperties, B is deleted, and C is added
        ' with no lookup. Then List holds [A], DeletedIDs holds [B], and ModelList holds [A, B,
        ' C].
        Dim List As New List(Of syncPayScalePointModel)
        Dim DeletedIDs As New List(Of Guid)

        ' An item whose lookup has ModifyProperties goes to the sync update list unless it is
        ' deleted. Deleted items go to the sync deletion list.
        For Each PayScalePointViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            If PayScalePointViewModel.LKPayScalePointViewModel IsNot Nothing AndAlso PayScalePointViewModel.LKPayScalePointViewModel.ModifyProperties AndAlso Not PayScalePointViewModel.ItemModelBase.IsDeleted Then
                Dim syncMessage As New syncPayScalePointModel
                With syncMessage
                    .PayScalePoint = PayScalePointViewModel.PayScalePoint
                    .PayScale = PayScalePointViewModel.PayScale
                    .EffectiveDate = PayScalePointViewModel.EffectiveDate
                    .PayScale01Amt = PayScalePointViewModel.PayScale01Amt
                    .PayScale02Amt = PayScalePointViewModel.PayScale02Amt
                    .PayScale03Amt = PayScalePointViewModel.PayScale03Amt
                    .PayScale04Amt = PayScalePointViewModel.PayScale04Amt
                    .PayScale05Amt = PayScalePointViewModel.PayScale05Amt
                    .PayScale06Amt = PayScalePointViewModel.PayScale06Amt
                    .PayScale07Amt = PayScalePointViewModel.PayScale07Amt
                    .PayScale08Amt = PayScalePointViewModel.PayScale08Amt
                    .PayScale09Amt = PayScalePointViewModel.PayScale09Amt
                    .PayScale10Amt = PayScalePointViewModel.PayScale10Amt
                    .PayScale11Amt = PayScalePointViewModel.PayScale11Amt
                    .PayScale12Amt = PayScalePointViewModel.PayScale12Amt
                End With
                List.Add(syncMessage)
            ElseIf PayScalePointViewModel.ItemModelBase.IsDeleted Then
                DeletedIDs.Add(PayScalePointViewModel.PayScalePoint)
            End If
        Next

        If List.Count > 0 Then
            ServerReply = Await PayScalePointProxy.UpdatePayScalePointListToSyncAsync(True, List, False)
            ' A failed sync call returns at once, so the main list update below never runs.
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        End If
        If DeletedIDs.Count > 0 Then
            ServerReply = Await PayScalePointProxy.DeletePayScalePointListToSyncAsync(True, DeletedIDs, False)
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        End If

        ' ModelList still includes deleted items; the proxy receives them with their flags.
        Dim ModelList As List(Of PayScalePointModel) = (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted Select x.ItemModel).ToList

        If ModelList.Count > 0 Then

            ServerReply = Await PayScalePointProxy.UpdatePayScalePointListAsync(ModelList, False)
            If ServerReply.Success Then
                Dim ReplyModel As ServerLKModelReplyContext(Of LKPayScalePointModel)

                ' A lookup is fetched for each added or modified item, one call per item. Failed
                ' lookups are skipped without changing the reply.
                For Each model In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    ReplyModel = Await PayScalePointProxy.PayScalePointLookupItemAsync(model.PayScalePoint, False)
                    If ReplyModel.Success Then
                        If model.LKPayScalePointViewModel IsNot Nothing Then
                            model.LKPayScalePointViewModel.LKPayScalePointModel = ReplyModel.Model
                        End If
                    End If
                Next
            End If

            ' Progress is counted whenever changes were sent, even if the update failed.
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If

        End If

        ' If no item changed, this is the empty ServerReplyContext created at the start.
        Return ServerReply

    End Function

#End Region

#End Region

#Region "overrides"

    ''' <summary>
    ''' There are no lookups to load, so this completes at once with True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
