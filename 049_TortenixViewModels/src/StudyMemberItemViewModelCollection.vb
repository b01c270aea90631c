' Holds the study member items for a record card and keeps them in step with the server. The
' GetItem and GetItemsBy functions fetch through a StudyMemberItemProxy and put the results into
' vmList. They then set the selection, raise change notifications and, for a standalone
' collection, load the study item lookup. A dependency collection reads its lookups from
' ParentViewModel by property name instead of loading them itself. UpdateListAsync sends only the
' changed items in one batch and bumps the parent record card's progress counter;
' IncrementUpdateStages counts that same pending batch beforehand.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports System.Collections.ObjectModel

Public Class StudyMemberItemViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of StudyMemberItemViewModel)



    ''' <summary>
    ''' Backing list for StudyItemLK. Only the getter of a standalone collection reads it;
    ''' LoadLookups fills it.
    ''' </summary>
    Dim m_StudyItemLK As List(Of LKStudyItemViewModel)

    Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted, the record card becomes the parent. IsDependancyViewModel
    ''' defaults to True, so lookups come from the parent unless the caller says otherwise.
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
    ''' A failed reply leaves vmList as it was. The selection step still runs whenever the list
    ''' holds items, including the earlier items kept after a failure.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of StudyMemberItemModel))

        If ServerReply.Success Then
            Me.vmList.Clear()
            For Each Model As StudyMemberItemModel In ServerReply.ModelList
                Dim vm As New StudyMemberItemViewModel(Me, True) With {.ItemModelBase = Model}
            Next
            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")

        End If

        If Me.vmList.Count > 0 Then
            Me.SetSelected(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' Swaps in a new collection object rather than clearing the old one. The selection is set
    ''' before the vmList notifications are raised, the reverse of LoadList's order.
    ''' </summary>
    Sub LoadDependantList(ItemList As List(Of StudyMemberItemModel))
        Me.vmList = New System.Collections.ObjectModel.ObservableCollection(Of StudyMemberItemViewModel)
        For Each Item As StudyMemberItemModel In ItemList
            Dim ItemViewModel As New StudyMemberItemViewModel(Me, True) With {.ItemModel = Item}
        Next

        If Me.vmList.Count > 0 Then
            Me.SetSelected(-1, True)
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    Function Add(StudyMemberItemModel As StudyMemberItemModel) As StudyMemberItemViewModel
        ' The key is copied into ID before the model is assigned. The new view model is returned
        ' to the caller.
        Dim NewVM As New StudyMemberItemViewModel(Me, True)
        NewVM.ID = StudyMemberItemModel.StudyMemberItem
        NewVM.ItemModelBase = StudyMemberItemModel
        Return NewVM
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' FirstOrDefault returns Nothing when no entry in vmList has this ID.
        Dim Item = (From ListItem As StudyMemberItemViewModel In vmList Where ListItem.ID = ID).FirstOrDefault
        ' An empty property name tells bindings that every property of this item changed.
        If Item IsNot Nothing Then Item.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Adds exactly one to UpdateStages when at least one item has a model flagged as added,
    ''' modified or deleted. With three changed items it still adds one; with none, or with no
    ''' record card, nothing changes.
    ''' </summary>
    Sub IncrementUpdateStages()

        If Not Me.ParentRecordCardViewModel Is Nothing Then
            If Me.vmList.Where(Function(x As StudyMemberItemViewModel) (Not x.ItemModelBase Is Nothing) AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                Me.ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub


#Region "Lookups"


    ''' <summary>
    ''' For a dependency collection, the getter reads the parent by name while the setter still
    ''' writes only the local field. A value set there is therefore not returned by the getter.
    ''' </summary>
    Public Overloads Property StudyItemLK As List(Of LKStudyItemViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKStudyItemViewModel))("StudyItemLK")
            Else
                Return m_StudyItemLK
            End If
        End Get
        Set(value As List(Of LKStudyItemViewModel))
            m_StudyItemLK = value
        End Set
    End Property

    ''' <summary>
    ''' Drops archived entries; with entries A (Archive False) and B (Archive True) it returns [A].
    ''' A standalone collection needs StudyItemLK set first, normally by LoadLookups.
    ''' </summary>
    Public Overloads ReadOnly Property AvailableStudyItemLK As List(Of LKStudyItemViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKStudyItemViewModel))("AvailableStudyItemLK")
            Else
                Return Me.StudyItemLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get

    End Property
#End Region


#Region "DesignMode"
    ''' <summary>
    ''' Design-time instance built with the parameterless constructor and holding one sample item.
    ''' </summary>
    Public Overloads Shared ReadOnly Property StudyMemberItemViewModelCollection_DesignMode As StudyMemberItemViewModelCollection
        Get
            Dim vm As New StudyMemberItemViewModelCollection()
            vm.vmList.Add(StudyMemberItemViewModel.StudyMemberItemViewModel_DesignMode)
            Return vm
        End Get
    End Property

#End Region


#Region "Data"

    ''' <summary>
    ''' The list is replaced only when the reply succeeds and carries a model. Otherwise vmList and
    ''' the selection stay untouched, and the raw reply is returned either way. Lookups load before
    ''' the selection is set.
    ''' </summary>
    Public Overloads Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim proxy As New StudyMemberItemProxy
        Dim obj As Tortenix.Xperios.Core.ServerModelReplyContext(Of StudyMemberItemModel) = Await proxy.GetStudyMemberItemAsync(ID, False)

        If obj.Success AndAlso Not obj.Model Is Nothing Then
            Me.vmList.Clear()
            Dim vm As New StudyMemberItemViewModel(Me, True) With {.ItemModelBase = obj.Model}
            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookups
            End If
            Me.SetSelected(-1, True)
            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")
        End If
        Return obj

    End Function

    Public Async Function GetItemsByStudyMember(StudyMember As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        Dim proxy As New StudyMemberItemProxy
        Dim obj As ServerModelListReplyContext(Of StudyMemberItemModel) = Await proxy.GetStudyMemberItemByStudyMemberAsync(StudyMember, False)

        ' The list is loaded from the reply before lookups, even when the reply failed.
        Me.LoadList(obj)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return obj

    End Function

    ''' <summary>
    ''' Same sequence as GetItemsByStudyMember, filtered by study item instead of study member.
    ''' </summary>
    Public Async Function GetItemsByStudyItem(StudyItem As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        Dim proxy As New StudyMemberItemProxy
        Dim obj As ServerModelListReplyContext(Of StudyMemberItemModel) = Await proxy.GetStudyMemberItemByStudyItemAsync(StudyItem, False)

        Me.LoadList(obj)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return obj

    End Function

    Public Async Function UpdateListAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim obj As New Tortenix.Xperios.Core.ServerReplyContext
        Dim proxy As New StudyMemberItemProxy
        ' Only items whose model is non-null and flagged as added, modified or deleted are sent.
        Dim ml As List(Of StudyMemberItemModel) = (From item As StudyMemberItemViewModel In Me.vmList Where Not item.ItemModelBase Is Nothing AndAlso item.ItemModelBase.IsAddedOrModifiedOrDeleted Select item.ItemModel).ToList
        ' With no changes, no server call is made and a new, empty reply context is returned.
        If ml.Count > 0 Then
            obj = Await proxy.UpdateStudyMemberItemListAsync(ml, False)
            If Not Me.ParentRecordCardViewModel Is Nothing Then
                ' Counts one per batch sent, not one per item.
                Me.ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If
        Return obj
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' The flag is set before the first await. A second call made while loading returns True at
        ' once, before the lookup has arrived. A failed load shows its error and clears the flag,
        ' so a later call retries it.
        If Me.LookupsLoaded Then Return True
        Me.LookupsLoaded = True

        ' A dependency collection fetches nothing here, so it returns True having only set the
        ' flag.
        If Not Me.IsDependancyViewModel Then


            Dim proxy As New StudyItemProxy
            Dim obj = Await proxy.StudyItemLookupAsync("")
            Dim List As New List(Of LKStudyItemViewModel)
            If obj.Success Then
                For Each Item As LKStudyItemModel In obj.ModelList
                    Dim ItemVM As New LKStudyItemViewModel With {.LKStudyItemModel = Item}
                    List.Add(ItemVM)
                Next
                Me.StudyItemLK = List
            Else
                Me.StudyItemLK = New List(Of LKStudyItemViewModel)
                Me.LookupsLoaded = False
                DisplayErrorMessage("Lookup StudyItem", obj.ErrorContext, Nothing)
            End If


            ' Raised after both success and failure, so bound controls re-read the filtered list
            ' either way.
            Me.RaisePropertyChanged("AvailableStudyItemLK")

            Me.RaisePropertyChanged("StudyItem_DisplayName")


            Me.RaisePropertyChanged("StudyItem_DisplayName")

        End If

        Return Me.LookupsLoaded

    End Function


#End Region


End Class
