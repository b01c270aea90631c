' Loads, saves and synchronises an activity rate record through the server proxies and keeps the
' dependent charge collection and lookup lists in step. GetItem loads lookups, fetches the record,
' rejects a missing model, hands the charge models to the collection, refreshes every binding and
' clears Modified. Save gates on OKToSave and the before/after user hooks, sends changes, then
' pushes sync data and updates the console's lookup list and each filtered charge before accepting
' changes on the model. DefineDependantViewModels has to create the charge collection before
' SetLookupValues, ClearDependencyLists or AddActivityRateCharge run, since they use it without a
' null check.
Option Explicit On
Option Strict On

Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Partial Public Class ActivityRateViewModel

	''' <summary>
	''' The design-time instance has empty item and lookup models, so bindings resolve through both
	''' paths without server data.
	''' </summary>
	Public Shared ReadOnly Property ActivityRateViewModel_DesignMode As ActivityRateViewModel
		Get
			Return New ActivityRateViewModel() With
			{
				.ItemModel = New Tortenix.Models.ActivityRateModel(),
				.LKViewModel = New LKActivityRateViewModel() With
				{
					.LKActivityRateModel = New Tortenix.Models.LKActivityRateModel()
				}
			}
		End Get
	End Property

	Private Property vmLK As ObservableCollection(Of ILKActivityRateViewModel)

    ''' <summary>
    ''' Typed view of the base LKViewModel: Nothing stays Nothing, but a lookup of another type
    ''' throws InvalidCastException.
    ''' </summary>
    Public ReadOnly Property LKActivityRateViewModel As LKActivityRateViewModel
		Get 
			Return CType(LKViewModel, LKActivityRateViewModel)
		End Get
	End Property
	
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ViewModel As ICommonViewModel = Nothing)
         Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		 Me.ParentContainerViewModel = ParentContainerViewModel
		 ' Without an explicit view model, updates go to the parent record card; a supplied one
		 ' must implement IUpdateableViewModel or the CType throws.
		 If ViewModel Is Nothing Then ParentViewModel = ParentRecordCardViewModel Else ParentViewModel = CType(ViewModel, IUpdateableViewModel)
			
	End Sub

    Public Overrides Async Function GetItem(ByVal ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' The key is stored before delegating, because the loader reads it from Me.ID.
        Me.ID = ID 
        Return Await GetItem(IncludeDependantsMask)
    End Function
    
    ' the full function with read from the server
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is required, no request is made and a new default reply context is
        ' returned.
        If UpdateRequired()
            ' Lookups load before the record is fetched so bound lookup lists exist when the
            ' record's properties are raised.
            LookupsLoaded = Await LoadLookups()
            BeforeGetItem() 
            Dim ActivityRateProxy As New Tortenix.DataProxy.ActivityRateProxy()
            Dim ServerReplyContext As Tortenix.Xperios.Core.ServerModelReplyContext (Of Tortenix.Models.ActivityRateModel) = Await ActivityRateProxy.GetActivityRateAsync(ID, IncludeDependantsMask, False)
            If ServerReplyContext.Success Then
                ' A successful reply with no model is rewritten as a failure naming the missing
                ' ID, and ItemModel is left unchanged.
                If ServerReplyContext.Model Is Nothing Then 
                    ServerReplyContext.ResultInformation = ""
                    ServerReplyContext.Success = False
                    ServerReplyContext.ErrorContext = New Tortenix.Xperios.Core.ErrorContext($"ActivityRate with ID {ID} not found", "", "")
                    Return ServerReplyContext.ToServerReplyContext
                End If 

                ' ItemModel is assigned before LoadLinkedTables, which reads the charge models
                ' from it.
                ItemModel = ServerReplyContext.Model
                LoadLinkedTables()

                AfterGetItem() 
                ' An empty property name signals that every property changed, refreshing all
                ' bindings; Modified is cleared afterwards so the freshly loaded record is not
                ' left marked as changed.
                RaisePropertyChanged("") 
                Modified = False
            End If   
            Return ServerReplyContext.ToServerReplyContext
        Else
            Return New Tortenix.Xperios.Core.ServerReplyContext()
        End If
    End Function  

    Public Overrides Async Function GetLookupItem() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Runs only when no lookup view model exists yet; the proxy is disposed by Using, and the
        ' reply is returned whether or not it succeeded.
        If LKViewModel Is Nothing
            Using ActivityRateProxy As New Tortenix.DataProxy.ActivityRateProxy()
                Dim ServerReplyContext As Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKActivityRateModel) = Await ActivityRateProxy.ActivityRateLookupItemAsync(ID, False)
                If ServerReplyContext.Success Then
                    ' The returned activity rate lookup row becomes the lookup view model.
                    LKViewModel = New LKActivityRateViewModel With {.LKActivityRateModel = ServerReplyContext.Model}
                    ' The result is discarded; LoadLookups maintains LookupsLoaded itself.
                    Dim tmp = Await LoadLookups()
                End If
                Return ServerReplyContext
            End Using
        Else
            Return New Tortenix.Xperios.Core.ServerReplyContext()
        End If
    End Function

    Public Overrides Async Function Save() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
		' When OKToSave fails, its context is returned at once and no screen update starts.
		Dim ServerReplyContext As Tortenix.Xperios.Core.ServerReplyContext = OKToSave()          
		If ServerReplyContext.Success Then
		    ' StartScreenUpdate is paired with EndScreenUpdate below, which runs on every path
		    ' after this point unless an exception escapes.
		    StartScreenUpdate($"Updating {DisplayName}", 0)

            ServerReplyContext = Await Me.BeforeUpdateUserCode()
            If ServerReplyContext.Success Then 
                Dim ActivityRateProxy As New Tortenix.DataProxy.ActivityRateProxy()
				' An unchanged record sends nothing, and the reply from BeforeUpdateUserCode is
				' returned.
				If ItemModel.IsAddedOrModifiedOrDeleted() Then 
					' UpdateStages counts the planned server steps and UpdateProgress the
					' completed ones, for the screen update display.
					UpdateStages += 1
					ServerReplyContext = Await ActivityRateProxy.UpdateActivityRateAsync(ItemModel, False)
					UpdateProgress += 1

                    If ServerReplyContext.Success Then
					    Dim LKActivityRateViewModelCollection1 As LKActivityRateViewModelCollection = Nothing 
					    ' The console's lookup collection is used only when it actually holds
					    ' activity rates; otherwise it stays Nothing, and the lookup refresh and
					    ' charge syncing below are skipped.
					    If TypeOf(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKActivityRateViewModelCollection Then LKActivityRateViewModelCollection1 = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKActivityRateViewModelCollection)

                        ServerReplyContext = Await Me.AfterUpdateUserCode()
                        If ServerReplyContext.Success Then
                            ' Modified is cleared once the after-update hook succeeds;
                            ' AcceptAllChanges runs last because UpdateLKData first reads the
                            ' model's WasAdded, WasModified and WasDeleted state.
                            Modified = false
                            Await UpdateLKData(ActivityRateProxy, LKActivityRateViewModelCollection1)
                            If LKActivityRateViewModelCollection1 IsNot Nothing Then 
							    LKActivityRateViewModelCollection1.RefreshLookupList()
                                Dim ActivityRateChargeProxy As New Tortenix.DataProxy.ActivityRateChargeProxy()
                                ' Each filtered charge with a loaded model pushes its own sync
                                ' data through one shared charge proxy, then the dependent list is
                                ' refreshed.
                                For Each lkitem As ActivityRateChargeViewModel In ActivityRateChargeViewModelCollection.vmFilteredList
                                    If lkitem.ItemModel IsNot Nothing Then
                                        Await lkitem.UpdateLKData(ActivityRateChargeProxy)
                                    End If
                                Next
                                ActivityRateChargeViewModelCollection.RefreshDependantList()
                            End If
                            RaisePropertyChanged(NameOf(LKViewModel))
                            ItemModel.AcceptAllChanges()

                        End If
                    End If
				End If
            End If
            EndScreenUpdate() 
			
		End If
		Return ServerReplyContext
	End Function

    Public Async Function UpdateLKData(ByVal ActivityRateProxy As Tortenix.DataProxy.ActivityRateProxy, ByVal LKActivityRateViewModelCollection As LKActivityRateViewModelCollection) As Task
        ' Added or modified records send a sync model built from the current property values;
        ' deleted records send a delete by key.
        If ItemModel.WasAddedOrModified() Then
            Dim syncModel As New Tortenix.Models.syncActivityRateModel() With
            {
                .ActivityRate = ActivityRate,
                .ActivityRateDsc = ActivityRateDsc,
                .ActivityRateType = ActivityRateType,
                .ActivityRateChargeBasis = ActivityRateChargeBasis,
                .Archive = Archive
            }
            Await ActivityRateProxy.UpdateActivityRateToSyncAsync(True, syncModel, False)
            If LKActivityRateViewModelCollection IsNot Nothing Then
                ' The stored lookup row is re-read by key so the console list shows exactly what
                ' the server now holds.
                Dim ServerReply As Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKActivityRateModel) = Await ActivityRateProxy.ActivityRateLookupItemAsync(ActivityRate, False)
                If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
                    Dim lkModel As Tortenix.Models.LKActivityRateModel = ServerReply.Model
                    ' A new record is appended to the lookup list; an existing one has its lookup
                    ' model replaced in place.
                    If ItemModel.WasAdded() Then
                        If LKActivityRateViewModelCollection.vmLK IsNot Nothing Then
                            LKActivityRateViewModelCollection.vmLK.Add(New LKActivityRateViewModel() With {.LKActivityRateModel = lkModel})
                        End If
                    Else
                        ' Entries are matched by comparing their ID with this record's
                        ' ActivityRate key; with no match nothing is replaced.
                        Dim lkItem As LKActivityRateViewModel = LKActivityRateViewModelCollection.vmLK.Where(Function(lk) lk.ID = ActivityRate).FirstOrDefault()
                        If lkItem IsNot Nothing Then lkItem.LKActivityRateModel = lkModel
                    End If
                End If
            End If
        ElseIf ItemModel.WasDeleted() Then
            Dim lkItem As LKActivityRateViewModel = Nothing
            If LKActivityRateViewModelCollection IsNot Nothing Then
                ' The matching lookup entry is removed locally before the delete is sent to the
                ' sync store.
                lkItem = LKActivityRateViewModelCollection.vmLK.Where(Function(lk) lk.ID = ActivityRate).FirstOrDefault()
                If lkItem IsNot Nothing Then
                    Dim lkModel As Tortenix.Models.LKActivityRateModel = lkItem.LKActivityRateModel
                    LKActivityRateViewModelCollection.vmLK.Remove(lkItem)
                End If
            End If
            Await ActivityRateProxy.DeleteActivityRateToSyncAsync(True, ActivityRate, False)
        End If
    End Function

    ''' <summary>
    ''' Same sync push as the overload above, without touching any lookup collection; used when
    ''' saving charges through their parent.
    ''' </summary>
    Public Async Function UpdateLKData(ByVal ActivityRateProxy As Tortenix.DataProxy.ActivityRateProxy) As Task
        If ItemModel.WasAddedOrModified() Then
            Dim syncModel As New Tortenix.Models.syncActivityRateModel() With
            {
                .ActivityRate = ActivityRate,
                .ActivityRateDsc = ActivityRateDsc,
                .ActivityRateType = ActivityRateType,
                .ActivityRateChargeBasis = ActivityRateChargeBasis,
                .Archive = Archive
            }
            Await ActivityRateProxy.UpdateActivityRateToSyncAsync(True, syncModel, False)
        ElseIf ItemModel.WasDeleted() Then
            Await ActivityRateProxy.DeleteActivityRateToSyncAsync(True, ActivityRate, False)
        End If
    End Function
                
    Protected Overrides Sub LoadLinkedTables()
        ' Skipped when DefineDependantViewModels has not created the collection yet.
        If ActivityRateChargeViewModelCollection IsNot Nothing Then
            ActivityRateChargeViewModelCollection.LoadDependantList(ItemModel.ActivityRateChargeModels)
        End If
    End Sub

    Protected Overrides Function SetLookupValues() As Boolean
        Dim retVal As Boolean = True
        ' Clears the charge collection and always reports success.
        ActivityRateChargeViewModelCollection.ClearCollection()
        Return retVal
    End Function

    Protected Overrides Sub ClearDependencyLists()
        ActivityRateChargeViewModelCollection.ClearCollection()
    End Sub

    Public Overrides Sub DefineDependantViewModels()
		' The collection gets this view model as its parent record card and as its updateable
		' parent.
		ActivityRateChargeViewModelCollection = New ActivityRateChargeViewModelCollection(Me, ParentContainerViewModel, Me, true)

		' Changes to the charge list are routed to LinkedTable_CollectionChanged.
		AddHandler ActivityRateChargeViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
    End Sub

	Public Function AddActivityRateCharge() As ActivityRateChargeViewModel
		' The charge model is created through ItemModel so it belongs to this record, then wrapped
		' by the collection; Modified marks the record as changed.
		Dim ActivityRateChargeModel As Tortenix.Models.ActivityRateChargeModel = ItemModel.AddActivityRateCharge
		Dim ActivityRateChargeViewModel1 As ActivityRateChargeViewModel = ActivityRateChargeViewModelCollection.Add(ActivityRateChargeModel)
		Modified = true
		Return ActivityRateChargeViewModel1
	End Function

    Public Overrides Sub SetRecordID (ByVal ID As Guid)
        ' Writing through the ActivityRate setter raises notifications and calls PropertyModified,
        ' and it requires ItemModel to be loaded.
        ActivityRate = ID
    End Sub

	
End Class
