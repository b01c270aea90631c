' Holds a bindable list of ActivityRateChargeViewModel items and moves them to and from the server
' through ActivityRateChargeProxy. Lists come from the server by academic year, by activity rate,
' or as a single item by ID; a parent can also pass in a ready-made model list. Each model is
' wrapped in a view model built with this collection as its owner. UpdateListAsync saves changes
' in order: a sync update, then a sync delete, then a full list update, then a refresh of each
' item's lookup. Academic year lookups are read from ParentViewModel when IsDependancyViewModel is
' True, and are otherwise loaded here by LoadLookups.
Imports System.Collections.ObjectModel
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Zendevio.Core
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy

Public Class ActivityRateChargeViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityRateChargeViewModel)

    Public Sub New()

        MyBase.New()

    End Sub
    ''' <summary>
    ''' ParentViewModel falls back to the record card when omitted. IsDependancyViewModel defaults
    ''' to True, so by default lookups are read from the parent rather than loaded here.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)

        MyBase.New()

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ParentViewModel

        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#Region "Data Loading"

    ''' <summary>
    ''' When the reply fails, the existing list is kept as it was and no change notifications are
    ''' raised.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ActivityRateChargeModel))

        If ServerReply.Success = True Then

            ' Clearing first keeps repeated loads from adding to items left by an earlier load.
            MyBase.vmList.Clear()

            For Each Item In ServerReply.ModelList

                Dim NewListItem As New ActivityRateChargeViewModel(Me, True) With {.ItemModelBase = Item}

            Next Item

            RaisePropertyChanged(NameOf(vmList))
            RaisePropertyChanged(NameOf(vmFilteredList))

        End If

        ' This sits outside the Success check, so selection is reset after a failed reply too, as
        ' long as the old items are still there.
        If MyBase.vmList.Count > 0 Then SetSelected(-1, True)

    End Sub

#End Region

#Region "Private Members"

    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)

#End Region

#Region "Public Properties & Methods"

    ' Loaded as a dependant list
    Public Sub LoadDependantList(ItemList As List(Of ActivityRateChargeModel))

        ' A new collection instance is assigned here instead of clearing the old one, so bound
        ' views only see it through the notifications raised at the end.
        vmList = New ObservableCollection(Of ActivityRateChargeViewModel)

        For Each Item In ItemList

            ' Unlike the server loaders, this sets ItemModel rather than ItemModelBase.
            Dim NewItem As New ActivityRateChargeViewModel(Me, True) With {.ItemModel = Item}

        Next Item

        If MyBase.vmList.Count > 0 Then SetSelected(-1, True)

        RaisePropertyChanged(NameOf(vmList))
        RaisePropertyChanged(NameOf(vmFilteredList))

    End Sub

    ''' <summary>
    ''' The new view model's ID is taken from the model's ActivityRateCharge value. The view model
    ''' is returned to the caller.
    ''' </summary>
    Public Function Add(ActivityRateChargeModel As ActivityRateChargeModel) As ActivityRateChargeViewModel

        Dim NewActivityRateChargeViewModel As New ActivityRateChargeViewModel(Me, True) With {.ID = ActivityRateChargeModel.ActivityRateCharge,
                                                      .ItemModelBase = ActivityRateChargeModel}

        Return NewActivityRateChargeViewModel

    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        Dim vm = (From List In vmList
                  Where List.ID = ID).FirstOrDefault

        ' An empty property name signals that every property of the item has changed.
        vm.RaisePropertyChanged("")

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' The count is converted to a Boolean, so the increment is one per call however many items
    ''' changed. For example, 3 changed items add 1, and 0 changed items add nothing.
    ''' </summary>
    Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            Dim ListHasChanges = (From x In vmList
                                  Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count

            If ListHasChanges Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' In dependency mode the getter reads the parent's value by property name, while the setter
    ''' always writes the local field, which only the non-dependency getter returns.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Dim _retvar As List(Of LKAcademicYearViewModel)

            If IsDependancyViewModel Then

                _retvar = ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))(NameOf(AcademicYearLK))

            Else

                _retvar = m_AcademicYearLK

            End If

            Return _retvar
        End Get

        Set(value As List(Of LKAcademicYearViewModel))

            m_AcademicYearLK = value

        End Set
    End Property
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Dim _retvar As List(Of LKAcademicYearViewModel)

            If IsDependancyViewModel Then

                _retvar = ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))(NameOf(AvailableAcademicYearLK))
            Else
                ' Filters out archived years. For example, five loaded years with two archived
                ' leave three available.
                _retvar = (From TTb In AcademicYearLK
                           Where TTb.Archive = False).ToList

            End If

            Return _retvar
        End Get

    End Property

    ''' <summary>
    ''' Builds a collection holding one design-time item, for designer previews.
    ''' </summary>
    Public Shared ReadOnly Property ActivityRateChargeViewModelCollection_DesignMode As ActivityRateChargeViewModelCollection
        Get
            Dim _ActivityRateChargeViewModelCollection As New ActivityRateChargeViewModelCollection()

            _ActivityRateChargeViewModelCollection.vmList.Add(ActivityRateChargeViewModel.ActivityRateChargeViewModel_DesignMode)

            Return _ActivityRateChargeViewModelCollection
        End Get
    End Property

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' If the reply fails or carries no model, the list is left untouched and the reply is returned
    ''' as it is. Otherwise the list is replaced by one item, and lookups load before selection is
    ''' set.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim Proxy As New ActivityRateChargeProxy

        Dim getReply = Await Proxy.GetActivityRateChargeAsync(ID, False)

        If getReply.Success = True Then
            If getReply.Model IsNot Nothing Then
                vmList.Clear()

                Dim NewListItem As New ActivityRateChargeViewModel(Me, True) With {.ItemModelBase = getReply.Model}

                If IsDependancyViewModel = False Then
                    LookupsLoaded = Await LoadLookups()
                End If

                SetSelected(-1, True)

                RaisePropertyChanged(NameOf(vmList))
                RaisePropertyChanged(NameOf(vmFilteredList))
            End If
        End If

        Return getReply

    End Function

    ''' <summary>
    ''' The reply is returned whether or not it succeeded; LoadList alone decides whether the list
    ''' changes.
    ''' </summary>
    Public Async Function GetItemsByAcademicYear(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of ActivityRateChargeModel))

        Dim Proxy As New ActivityRateChargeProxy

        Dim LoadReply = Await Proxy.GetActivityRateChargeByAcademicYearAsync(AcademicYear, False)

        LoadList(LoadReply)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

        Return LoadReply

    End Function

    Public Async Function GetItemsByActivityRate(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of ActivityRateChargeModel))

        Dim Proxy As New ActivityRateChargeProxy

        Dim LoadReply = Await Proxy.GetActivityRateChargeByActivityRateAsync(ActivityRate, False)

        LoadList(LoadReply)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

        Return LoadReply

    End Function

    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim updateReply As New ServerReplyContext

        Dim Proxy As New ActivityRateChargeProxy

        Dim UpdateList As New List(Of syncActivityRateChargeModel)
        Dim DeleteList As New List(Of Guid)

        ' The update branch comes first. A deleted item whose lookup has ModifyProperties set
        ' goes into DeleteList, not UpdateList.
        For Each m In (From x In vmList
                       Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)

            ' Non-deleted changed items go to the sync update only when their lookup exists and
            ' has ModifyProperties set. Deleted items go to DeleteList. Other changed items join
            ' neither list but are still sent in the full update below.
            If Not m.ItemModelBase.IsDeleted AndAlso m.LKActivityRateChargeViewModel IsNot Nothing AndAlso m.LKActivityRateChargeViewModel.ModifyProperties Then
                Dim newSyncActivityRateChargeModel As New syncActivityRateChargeModel With {.ActivityRateCharge = m.ActivityRateCharge,
                                                         .ActivityRate = m.ActivityRate,
                                                         .AcademicYear = m.AcademicYear,
                                                         .Charge = m.Charge
                                                         }

                UpdateList.Add(newSyncActivityRateChargeModel)

            ElseIf m.ItemModelBase.IsDeleted Then
                DeleteList.Add(m.ActivityRateCharge)
            End If

        Next

        If UpdateList.Count > 0 Then

            updateReply = Await Proxy.UpdateActivityRateChargeListToSyncAsync(True, UpdateList, False)

            ' A failed step returns at once, so the delete, the full update and the lookup refresh
            ' after it are skipped.
            If updateReply.Success = False Then Return updateReply

        End If

        If DeleteList.Count > 0 Then

            updateReply = Await Proxy.DeleteActivityRateChargeListToSyncAsync(True, DeleteList, False)

            If updateReply.Success = False Then Return updateReply

        End If

        ' Need to remove items that have been deleted.
        Dim ModelList = (From x In vmList
                         Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted
                         Select x.ItemModel).ToList

        ' ModelList still includes deleted items, so the full update receives them alongside added
        ' and modified ones.
        If ModelList.Count > 0 Then

            updateReply = Await Proxy.UpdateActivityRateChargeListAsync(ModelList, False)

            If updateReply.Success Then

                ' Each added or modified item gets its own lookup call, and its lookup model is
                ' replaced only when that call succeeds and the item has a lookup view model.
                For Each item In (From a In vmList
                                  Where a.ItemModelBase IsNot Nothing AndAlso a.ItemModelBase.WasAddedOrModified)
                    Dim LKReply = Await Proxy.ActivityRateChargeLookupItemAsync(item.ActivityRateCharge, False)

                    If LKReply.Success Then
                        If item.LKActivityRateChargeViewModel IsNot Nothing Then
                            item.LKActivityRateChargeViewModel.LKActivityRateChargeModel = LKReply.Model
                        End If
                    End If
                Next

            End If

            ' Progress advances whenever a full update was attempted, whether or not it succeeded.
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If

        End If

        ' With no changed items, this is the default ServerReplyContext created at the start.
        Return updateReply

    End Function

    ''' <summary>
    ''' The flag is set before any await, so a second call during loading returns True at once. The
    ''' method returns True even when the lookup request fails, and in dependency mode it only sets
    ''' the flag.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If LookupsLoaded = True Then
            Return True
        Else
            LookupsLoaded = True
        End If

        If Not IsDependancyViewModel Then

            Dim _proxy As New AcademicYearProxy
            Dim LKReply = Await _proxy.AcademicYearLookupAsync("", False)

            ' In non-dependency mode the getter returns the same field the setter wrote, so the
            ' Add calls below fill this new list.
            AcademicYearLK = New List(Of LKAcademicYearViewModel)
            If LKReply.Success Then
                For Each LK In LKReply.ModelList
                    Dim NewItem = New LKAcademicYearViewModel With {.LKAcademicYearModel = LK}

                    AcademicYearLK.Add(NewItem)
                Next
            Else
                ' A failed reply leaves an empty list rather than Nothing, so the
                ' AvailableAcademicYearLK query still has a list to filter.
                AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If

            ' Tells bindings that the available years and the display names that depend on them
            ' may have changed.
            RaisePropertyChanged(NameOf(AvailableAcademicYearLK))
            RaisePropertyChanged("AcademicYear_DisplayName")
            RaisePropertyChanged("AcademicYear_DisplayName")


        End If

        Return True

    End Function

#End Region


End Class
