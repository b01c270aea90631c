' Wraps the teacher contract year records of one parent record in view models and keeps them
' loaded, selected and saved through TeacherContractYearProxy. Lists are filled by academic year,
' by teacher contract or by single ID. Each filler rebuilds vmList, selects with SetSelected(-1,
' True) and raises change notices for vmList and vmFilteredList. IsDependancyViewModel picks where
' the academic year lookups come from: the parent view model by name, or this collection's own
' LoadLookups call. UpdateListAsync sends pending changes in ordered phases and adds one to the
' parent card's UpdateProgress, matching the single stage counted by IncrementUpdateStages.
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Linq

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class TeacherContractYearViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherContractYearViewModel)

    Sub New()
    End Sub

    ''' <summary>
    ''' ParentViewModel falls back to the record card when none is given. IsDependancyViewModel
    ''' defaults to True, so by default lookups are read from the parent and LoadLookups fetches
    ''' nothing.
    ''' </summary>
    Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub


    ''' <summary>
    ''' A failed reply leaves vmList as it was. The count check still runs, so an existing list is
    ''' reselected either way.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of TeacherContractYearModel))
        If ServerReply.Success Then
            vmList.Clear()
            For Each item In ServerReply.ModelList
                ' Each item view model is built with this collection as its owner; the item model
                ' is attached through ItemModelBase.
                Dim vmItem = New TeacherContractYearViewModel(Me, True) With {.ItemModelBase = item}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' Replaces vmList with a new collection instead of clearing it. The vmList notice below is
    ''' what lets bindings pick up the new instance. No server call is made and lookups are not
    ''' loaded here.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of TeacherContractYearModel))
        vmList = New ObservableCollection(Of TeacherContractYearViewModel)
        For Each Item In ItemList
            Dim vmItem = New TeacherContractYearViewModel(Me, True) With {.ItemModel = Item}
        Next
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' The ID is taken from the model's TeacherContractYear key, so RefreshModifiedItem can later
    ''' find this item by that key.
    ''' </summary>
    Public Function Add(TeacherContractYearModel As TeacherContractYearModel) As TeacherContractYearViewModel
        Dim vmItem = New TeacherContractYearViewModel(Me, True) With {.ID = TeacherContractYearModel.TeacherContractYear, .ItemModelBase = TeacherContractYearModel}
        Return vmItem
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' FirstOrDefault gives Nothing when no item in vmList has this ID.
        Dim vmItem = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        If vmItem IsNot Nothing Then vmItem.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Adds exactly one stage when any item has pending changes, however many there are. Example:
    ''' three modified rows and one deleted row give UpdateStages +1. That matches the single
    ''' UpdateProgress step that UpdateListAsync adds for the same filter.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel Is Nothing Then Exit Sub
        If vmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted = True)).Count > 0 Then ParentRecordCardViewModel.UpdateStages += 1
    End Sub

    ''' <summary>
    ''' In dependency mode the getter ignores the setter's value and asks the parent for its
    ''' "AcademicYearLK" value. The setter always stores locally, so a local value only shows once
    ''' IsDependancyViewModel is False.
    ''' </summary>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            m_AcademicYearLK = value
        End Set
    End Property
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)

    ''' <summary>
    ''' Locally, this is AcademicYearLK with archived years removed. Example: five years, two with
    ''' Archive = True, give three. In dependency mode the parent's own "AvailableAcademicYearLK" is
    ''' returned unfiltered here.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            Else
                Return AcademicYearLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get

    End Property

    ''' <summary>
    ''' Built with the parameterless constructor, so no parent, container or lookups are set. It
    ''' holds one design-time item.
    ''' </summary>
    Public Shared ReadOnly Property TeacherContractYearViewModelCollection_DesignMode As TeacherContractYearViewModelCollection
        Get
            Dim List As New TeacherContractYearViewModelCollection
            List.vmList.Add(TeacherContractYearViewModel.TeacherContractYearViewModel_DesignMode)
            Return List
        End Get

    End Property

    ''' <summary>
    ''' Shadows the base GetItem. The list is cleared and rebuilt only when the reply succeeds and
    ''' carries a model. A failed or empty reply leaves vmList untouched, but that reply is still
    ''' returned.
    ''' </summary>
    Public Shadows Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim serviceServerReply As ServerModelReplyContext(Of TeacherContractYearModel)

        Dim proxy As New TeacherContractYearProxy
        serviceServerReply = Await proxy.GetTeacherContractYearAsync(ID, False)
        If serviceServerReply.Success Then
            If serviceServerReply.Model IsNot Nothing Then
                vmList.Clear()
                Dim vmItem = New TeacherContractYearViewModel(Me, True) With {.ItemModelBase = serviceServerReply.Model}
                ' Lookups are loaded after the item exists and before it is selected, so the
                ' selected item's bindings can see them.
                If IsDependancyViewModel = False Then
                    Me.LookupsLoaded = Await Me.LoadLookups
                End If
                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return serviceServerReply
    End Function

    ''' <summary>
    ''' Lookups are loaded in local mode even when the reply failed. The reply is returned so the
    ''' caller can check Success.
    ''' </summary>
    Public Async Function GetItemsByAcademicYear(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TeacherContractYearModel))

        Dim proxy As New TeacherContractYearProxy
        Dim ServerReply = Await proxy.GetTeacherContractYearByAcademicYearAsync(AcademicYear, False)
        Me.LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function


    ''' <summary>
    ''' Follows the same order as GetItemsByAcademicYear: load the list, then lookups in local mode,
    ''' then return the raw reply.
    ''' </summary>
    Public Async Function GetItemsByTeacherContract(TeacherContract As Guid) As Task(Of ServerModelListReplyContext(Of TeacherContractYearModel))

        Dim proxy As New TeacherContractYearProxy
        Dim ServerReply = Await proxy.GetTeacherContractYearByTeacherContractAsync(TeacherContract, False)
        Me.LoadList(ServerReply)
        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Saves in three ordered phases: custom lookup rows through the sync call, deleted standard
    ''' rows through the delete sync call, then every changed model through the list update. The
    ''' first failed phase adds one to UpdateProgress and returns its reply at once, so later phases
    ''' do not run.
    ''' </summary>
    Public Overloads Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext

        Dim proxy As New TeacherContractYearProxy

        Dim syncList = New List(Of syncTeacherContractYearModel)
        Dim listDeleted As New List(Of Guid)
        ' Only items whose model is flagged added, modified or deleted take part. Unchanged rows
        ' are never sent.
        For Each iteItem In vmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted = True))
            ' Items with a lookup view model that allows property changes are copied field by
            ' field, all 53 week-hour slots included. The sync model carries values, not the view
            ' model.
            If iteItem.LKTeacherContractYearViewModel IsNot Nothing AndAlso iteItem.LKTeacherContractYearViewModel.ModifyProperties = True Then  'sync only the custom created lk items and not the standard lk items
                Dim syncItem As New syncTeacherContractYearModel
                With syncItem
                    .TeacherContractYear = iteItem.TeacherContractYear
                    .TeacherContract = iteItem.TeacherContract
                    .AcademicYear = iteItem.AcademicYear
                    .ContractedWeeks = iteItem.ContractedWeeks
                    .UnprogrammedHours = iteItem.UnprogrammedHours
                    .ContactHours = iteItem.ContactHours
                    .OtherDirectedHours = iteItem.OtherDirectedHours
                    .Week1Hours = iteItem.Week1Hours
                    .Week2Hours = iteItem.Week2Hours
                    .Week3Hours = iteItem.Week3Hours
                    .Week4Hours = iteItem.Week4Hours
                    .Week5Hours = iteItem.Week5Hours
                    .Week6Hours = iteItem.Week6Hours
                    .Week7Hours = iteItem.Week7Hours
                    .Week8Hours = iteItem.Week8Hours
                    .Week9Hours = iteItem.Week9Hours
                    .Week10Hours = iteItem.Week10Hours
                    .Week11Hours = iteItem.Week11Hours
                    .Week12Hours = iteItem.Week12Hours
                    .Week13Hours = iteItem.Week13Hours
                    .Week14Hours = iteItem.Week14Hours
                    .Week15Hours = iteItem.Week15Hours
                    .Week16Hours = iteItem.Week16Hours
                    .Week17Hours = iteItem.Week17Hours
                    .Week18Hours = iteItem.Week18Hours
                    .Week19Hours = iteItem.Week19Hours
                    .Week20Hours = iteItem.Week20Hours
                    .Week21Hours = iteItem.Week21Hours
                    .Week22Hours = iteItem.Week22Hours
                    .Week23Hours = iteItem.Week23Hours
                    .Week24Hours = iteItem.Week24Hours
                    .Week25Hours = iteItem.Week25Hours
                    .Week26Hours = iteItem.Week26Hours
                    .Week27Hours = iteItem.Week27Hours
                    .Week28Hours = iteItem.Week28Hours
                    .Week29Hours = iteItem.Week29Hours
                    .Week30Hours = iteItem.Week30Hours
                    .Week31Hours = iteItem.Week31Hours
                    .Week32Hours = iteItem.Week32Hours
                    .Week33Hours = iteItem.Week33Hours
                    .Week34Hours = iteItem.Week34Hours
                    .Week35Hours = iteItem.Week35Hours
                    .Week36Hours = iteItem.Week36Hours
                    .Week37Hours = iteItem.Week37Hours
                    .Week38Hours = iteItem.Week38Hours
                    .Week39Hours = iteItem.Week39Hours
                    .Week40Hours = iteItem.Week40Hours
                    .Week41Hours = iteItem.Week41Hours
                    .Week42Hours = iteItem.Week42Hours
                    .Week43Hours = iteItem.Week43Hours
                    .Week44Hours = iteItem.Week44Hours
                    .Week45Hours = iteItem.Week45Hours
                    .Week46Hours = iteItem.Week46Hours
                    .Week47Hours = iteItem.Week47Hours
                    .Week48Hours = iteItem.Week48Hours
                    .Week49Hours = iteItem.Week49Hours
                    .Week50Hours = iteItem.Week50Hours
                    .Week51Hours = iteItem.Week51Hours
                    .Week52Hours = iteItem.Week52Hours
                    .Week53Hours = iteItem.Week53Hours
                End With
                syncList.Add(syncItem)
            ElseIf iteItem.ItemModelBase.IsDeleted Then   'delete only deleted standard lk items
                listDeleted.Add(iteItem.TeacherContractYear)
            End If
        Next
        If syncList.Count > 0 Then
            ServerReply = Await proxy.UpdateTeacherContractYearListToSyncAsync(True, syncList, False)
            If ServerReply.Success = False Then
                If Me.ParentRecordCardViewModel IsNot Nothing Then Me.ParentRecordCardViewModel.UpdateProgress += 1
                Return ServerReply
            End If
        End If

        If listDeleted.Count > 0 Then
            ServerReply = Await proxy.DeleteTeacherContractYearListToSyncAsync(True, listDeleted, False)
            If ServerReply.Success = False Then
                If Me.ParentRecordCardViewModel IsNot Nothing Then Me.ParentRecordCardViewModel.UpdateProgress += 1
                Return ServerReply
            End If
        End If

        ' Uses the same filter as the phases above, so rows already synced or queued for deletion
        ' are also sent in this full-model update.
        Dim listUpdated = (From x In vmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted = True)) Select x.ItemModel).ToList
        If listUpdated.Count > 0 Then
            ServerReply = Await proxy.UpdateTeacherContractYearListAsync(listUpdated, False)
            If ServerReply.Success Then
                ' After a successful update, each added or modified row gets its lookup model
                ' fetched again. A failed fetch for one row is skipped silently and does not
                ' change the returned reply.
                For Each iteItem In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim itemServerLKModelReply = Await proxy.TeacherContractYearLookupItemAsync(iteItem.TeacherContractYear, False)
                    If itemServerLKModelReply.Success = True Then
                        If iteItem.LKTeacherContractYearViewModel IsNot Nothing Then iteItem.LKTeacherContractYearViewModel.LKTeacherContractYearModel = itemServerLKModelReply.Model
                    End If
                Next
            End If

            ' This step is reached on both success and failure of the update, so exactly one
            ' progress step is added whenever there were changed rows.
            If Me.ParentRecordCardViewModel IsNot Nothing Then
                Me.ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If

        ' When no row had changes, this is the fresh ServerReplyContext built at the top, and
        ' UpdateProgress is left alone.
        Return ServerReply
    End Function


    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' The flag is set before the first await, but in local mode a call only returns early
        ' once AcademicYearLK is filled. Callers store the result back into
        ' LookupsLoaded, and it is always True.
        If Me.LookupsLoaded = True AndAlso m_AcademicYearLK IsNot Nothing Then Return True
        Me.LookupsLoaded = True

        ' In dependency mode the flag is still set; a later switch to local mode still loads
        ' because the local list is unset.
        If IsDependancyViewModel Then Return True
        Dim proxy As New AcademicYearProxy

        ' The lookup is fetched once per collection, not per item. All the LKAcademicYearViewModel
        ' wrappers share the resulting list.
        Dim ServerReply = Await proxy.AcademicYearLookupAsync("", False)
        Dim list As New List(Of LKAcademicYearViewModel)
        If ServerReply.Success Then
            For Each item In ServerReply.ModelList
                Dim listItem As New LKAcademicYearViewModel With {.LKAcademicYearModel = item}
                list.Add(listItem)
            Next
            Me.AcademicYearLK = list
        Else
            ' A failed fetch still sets a non-Nothing empty list. That makes the early-return test
            ' above pass on later calls, so the fetch is not retried.
            Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If

        ' The notices are raised after the list is replaced, so bound controls read the new local
        ' lookups.
        RaisePropertyChanged("AvailableAcademicYearLK")
        RaisePropertyChanged("AcademicYear_DisplayName")
        RaisePropertyChanged("AcademicYear_DisplayName")
        Return True
    End Function

End Class
