' Loads prospectus items from the server into vmList and saves changed items back. Each load call
' fetches through a new ProspectusItemProxy and rebuilds the list, through LoadList for the list
' queries. It then loads the lookups unless the collection is a dependency view model, and always
' hands the server reply back to the caller. Saving runs in a fixed order: sync upserts, then sync
' deletions, then the full item models, stopping at the first failed reply. It finally refreshes
' each saved item's lookup entry.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class ProspectusItemViewModelCollection
#Region "Server Methods"

#Region "Load Calls"

    ''' <summary>
    ''' Only a successful reply that carries a model clears vmList and builds one view model for it.
    ''' A failed reply, or one without a model, leaves the list as it was. The typed reply is
    ''' returned as its base ServerReplyContext.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim proxy As ProspectusItemProxy = New ProspectusItemProxy
        Dim reply As ServerModelReplyContext(Of ProspectusItemModel) = Await proxy.GetProspectusItemAsync(ID, False)
        If reply.Success Then
            If Not reply.Model Is Nothing Then
                Me.vmList.Clear()
                ' The view model gets this collection as its first constructor argument; nothing
                ' here adds it to vmList directly.
                Dim ProspectusItemViewModel As New ProspectusItemViewModel(Me, True) With {.ItemModelBase = reply.Model}
                If Not Me.IsDependancyViewModel Then
                    Me.LookupsLoaded = Await LoadLookups()
                End If
                Me.SetSelected()
                Me.RaisePropertyChanged(NameOf(vmList))
                Me.RaisePropertyChanged(NameOf(vmFilteredList))

            End If
        End If
        Return reply
    End Function

    ''' <summary>
    ''' Each GetItemsBy method has this shape: query by one key, hand the reply to LoadList, then
    ''' load lookups for a standalone collection. LoadList runs even when the reply failed.
    ''' </summary>
    Public Async Function GetItemsByTeacherID(ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim proxy As ProspectusItemProxy = New ProspectusItemProxy
        Dim reply As ServerModelListReplyContext(Of ProspectusItemModel) = Await proxy.GetProspectusItemByTeacherIDAsync(TeacherID, False)
        LoadList(reply)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If
        Return reply
    End Function

    Public Async Function GetItemsByProspectus(ByVal Prospectus As Guid) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim proxy As ProspectusItemProxy = New ProspectusItemProxy
        Dim reply As ServerModelListReplyContext(Of ProspectusItemModel) = Await proxy.GetProspectusItemByProspectusAsync(Prospectus, False)
        LoadList(reply)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If
        Return reply
    End Function

    Public Async Function GetItemsByAdditionalInformationForm(ByVal AdditionalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim proxy As ProspectusItemProxy = New ProspectusItemProxy
        Dim reply As ServerModelListReplyContext(Of ProspectusItemModel) = Await proxy.GetProspectusItemByAdditionalInformationFormAsync(AdditionalInformationForm, False)
        LoadList(reply)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If
        Return reply
    End Function

    Public Async Function GetItemsByInstrumentInformationForm(ByVal InstrumentInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Dim proxy As ProspectusItemProxy = New ProspectusItemProxy
        Dim reply As ServerModelListReplyContext(Of ProspectusItemModel) = Await proxy.GetProspectusItemByInstrumentInformationFormAsync(InstrumentInformationForm, False)
        LoadList(reply)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookups()
        End If
        Return reply
    End Function

    ''' <summary>
    ''' On failure vmList keeps its previous contents and no notifications are raised, but
    ''' SetSelected still runs when that old list is not empty.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ProspectusItemModel))
        If ServerReply.Success Then
            Me.vmList.Clear()
            For Each ProspectusItemModel As ProspectusItemModel In ServerReply.ModelList
                Dim ProspectusItemViewModel As New ProspectusItemViewModel(Me, True)
                ProspectusItemViewModel.ItemModelBase = ProspectusItemModel
            Next
            Me.RaisePropertyChanged(NameOf(vmList))
            Me.RaisePropertyChanged(NameOf(vmFilteredList))
        End If
        If Me.vmList.Count > 0 Then
            Me.SetSelected()
        End If
    End Sub

    ''' <summary>
    ''' Unlike LoadList, this replaces vmList with a new collection instead of clearing it, has no
    ''' reply to check, and assigns ItemModel rather than ItemModelBase. ItemList must not be
    ''' Nothing, since For Each over Nothing throws a NullReferenceException.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of ProspectusItemModel))
        Me.vmList = New ObservableCollection(Of ProspectusItemViewModel)
        For Each ProspectusItemModel As ProspectusItemModel In ItemList
            Dim ProspectusItemViewModel As New ProspectusItemViewModel(Me, True) With {
            .ItemModel = ProspectusItemModel}
        Next
        If Me.vmList.Count > 0 Then
            Me.SetSelected()
        End If
        Me.RaisePropertyChanged(NameOf(vmList))
        Me.RaisePropertyChanged(NameOf(vmFilteredList))
    End Sub

    ''' <summary>
    ''' ID is assigned from ProspectusItem before ItemModelBase, because object initializer members
    ''' are set in the order written. The view model is returned to the caller.
    ''' </summary>
    Public Function Add(ByVal ProspectusItemModel As ProspectusItemModel) As ProspectusItemViewModel
        Dim ProspectusItemViewModel As New ProspectusItemViewModel(Me, True) With {
            .ID = ProspectusItemModel.ProspectusItem,
            .ItemModelBase = ProspectusItemModel
            }
        Return ProspectusItemViewModel
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An ID not found in vmList gives Nothing and the call does nothing; with duplicate IDs
        ' only the first match is notified.
        Dim objModel As ProspectusItemViewModel = (From Item In vmList Where Item.ID = ID).FirstOrDefault
        If objModel IsNot Nothing Then objModel.RaisePropertyChanged()
    End Sub

    ''' <summary>
    ''' Adds one stage per call, not per item. With three changed items UpdateStages still rises by
    ''' 1; with none, or without a parent record card, it is unchanged.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.ParentRecordCardViewModel Is Nothing = False Then
            Dim ModelList As List(Of ProspectusItemViewModel) = (From Item In vmList
                                                                 Where Not Item.ItemModelBase Is Nothing AndAlso Item.ItemModelBase.IsAddedOrModifiedOrDeleted).ToList
            If ModelList.Count = 0 Then Exit Sub
            Me.ParentRecordCardViewModel.UpdateStages += 1
        End If
    End Sub


#End Region

#Region "Save Calls"

    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        'NOTE: This should be called after the corresponding Transaction or Prospectus record.. 
        'Prospectus items do not stand alone.
        Dim reply As New ServerReplyContext
        Dim proxy As ProspectusItemProxy = New ProspectusItemProxy
        'Loop through all ProspectusItem and add any page sections that have been modified
        'Check for modified and new models.
        Dim syncProspectusItemModels As New List(Of syncProspectusItemModel)
        Dim syncDeletedProspectusItem As New List(Of Guid)
        ' Items with no ItemModelBase are filtered out here and in every later query, so they are
        ' never saved.
        For Each ProspectusItemViewModel As ProspectusItemViewModel In (From Item In vmList
                                                                        Where Not Item.ItemModelBase Is Nothing AndAlso Item.ItemModelBase.IsAddedOrModifiedOrDeleted)
            ' Only items that are not deleted and whose lookup entry asks for ModifyProperties are
            ' sent as upserts. A deleted item is always sent for deletion.
            If Not ProspectusItemViewModel.ItemModelBase.IsDeleted AndAlso Not ProspectusItemViewModel.LKProspectusItemViewModel Is Nothing AndAlso ProspectusItemViewModel.LKProspectusItemViewModel.ModifyProperties Then
                Dim syncProspectusItemModel As New syncProspectusItemModel
                With syncProspectusItemModel
                    .ProspectusItem = ProspectusItemViewModel.ProspectusItem
                    .Prospectus = ProspectusItemViewModel.Prospectus
                    .StartDateOption = ProspectusItemViewModel.StartDateOption.Value
                    .HireAvailable = ProspectusItemViewModel.HireAvailable.Value
                    .AdditionalInformationForm = ProspectusItemViewModel.AdditionalInformationForm
                    .InstrumentInformationForm = ProspectusItemViewModel.InstrumentInformationForm
                    .RequestCurrentLevel = ProspectusItemViewModel.RequestCurrentLevel.Value
                    .TeacherID = ProspectusItemViewModel.TeacherID
                    .Archive = ProspectusItemViewModel.Archive
                End With
                syncProspectusItemModels.Add(syncProspectusItemModel)
            ElseIf ProspectusItemViewModel.ItemModelBase.IsDeleted Then
                ' Deletions carry only the ProspectusItem key.
                syncDeletedProspectusItem.Add(ProspectusItemViewModel.ProspectusItem)
            End If
        Next
        ' A failed upsert returns at once, so no deletions or full-model update are sent.
        If syncProspectusItemModels.Count > 0 Then
            reply = Await proxy.UpdateProspectusItemListToSyncAsync(True, syncProspectusItemModels, False)
            If Not reply.Success Then
                Return reply
            End If
        End If
        If syncDeletedProspectusItem.Count > 0 Then
            ' Reaching this point means any upserts succeeded; a failure here skips the full-model
            ' update.
            reply = Await proxy.DeleteProspectusItemListToSyncAsync(True, syncDeletedProspectusItem, False)
            If Not reply.Success Then
                Return reply
            End If
        End If
        'Only if Sync models are updated, then update the Item Models
        Dim ItemModels As List(Of ProspectusItemModel) = (From Item In vmList
                                                      Where Not Item.ItemModelBase Is Nothing AndAlso Item.ItemModelBase.IsAddedOrModifiedOrDeleted
                                                      Select Item.ItemModel).ToList

        ' ItemModels holds every changed item. This includes deleted ones and those left out of
        ' both sync lists because their lookup was Nothing or had ModifyProperties False.
        If ItemModels.Count > 0 Then
            reply = Await proxy.UpdateProspectusItemListAsync(ItemModels, False)
            If reply.Success Then
                'update the Lookup on the Prospectus Items
                'Check for modified and new models.
                For Each ProspectusItemViewModel As ProspectusItemViewModel In (From Item In vmList
                                                                                Where Not Item.ItemModelBase Is Nothing AndAlso Item.ItemModelBase.WasAddedOrModified)
                    ' One lookup call per added or modified item. A failed reply, or an item
                    ' without a lookup view model, keeps its current lookup.
                    Dim ReplyLK As ServerLKModelReplyContext(Of LKProspectusItemModel) = Await proxy.ProspectusItemLookupItemAsync(ProspectusItemViewModel.ProspectusItem, False)
                    If ReplyLK.Success Then
                        If Not ProspectusItemViewModel.LKProspectusItemViewModel Is Nothing Then
                            ProspectusItemViewModel.LKProspectusItemViewModel.LKProspectusItemModel = ReplyLK.Model
                        End If
                    End If
                Next
            End If
            ' UpdateProgress rises once per full-model update attempt, whether that update
            ' succeeded or not.
            If Not Me.ParentRecordCardViewModel Is Nothing Then
                Me.ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If
        ' Returns the last reply received. When nothing changed, no call is made and the reply
        ' created at the start is returned unchanged.
        Return reply
    End Function

#End Region

#End Region

End Class
