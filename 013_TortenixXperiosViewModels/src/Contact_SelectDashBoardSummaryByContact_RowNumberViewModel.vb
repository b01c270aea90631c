' Wraps the rows of the contact dashboard row-number summary for data binding. A collection view
' model rebuilds its list from a model list and creates one item view model per row. Each item
' adds itself to the collection's VmList in its constructor and holds its row in ItemModel. Each
' item reads its parent view models through the owning collection.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
''' <summary>
''' Contact_SelectDashBoardSummaryByContact_RowNumberViewModel Collection
''' </summary>
Public Class Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection
Inherits ListBaseViewModelCollection(Of Contact_SelectDashBoardSummaryByContact_RowNumberViewModel)

#Region "Variables"
#End Region
#Region "Properties"

#End Region
#Region "Constructors"

    ''' <summary>
    '''     Implements the object instance constructor.
    ''' </summary>
    Public Sub New()
        'Setup default values

    End Sub

    ''' <summary>
    '''     Implements the object instance constructor.
    ''' </summary>
    ''' <param name="ParentContainerViewModel"></param>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        'setting default values
        ParentUpdateableViewModel = Nothing
        ' With only a container known, no updateable parent is linked and the collection is marked
        ' as not a dependency view model.
        ParentViewModel = Nothing
        'Set defaults
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

    ''' <summary>
    '''     Implements the object instance constructor.
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel"></param>
    ''' <param name="ParentContainerViewModel"></param>
    ''' <param name="ParentViewModel"></param>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When ParentViewModel is omitted, the updateable parent is used for both roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
    End Sub

#End Region
#Region "Commands"

#End Region
#Region "Methods"

    ''' <summary>
    '''     Implement LoadListAsync
    ''' </summary>
    ''' <returns></returns>
    Protected Friend Async Function LoadListAsync(ModelList As List(Of Contact_SelectDashBoardSummaryByContact_RowNumberModel)) As Task
        ' The list is rebuilt from scratch. An empty ModelList leaves VmList empty, but the
        ' notification and refresh still run.
        VmList.Clear()
        For Each Item In ModelList
            ' The True argument makes the constructor add the item to VmList. ItemModel is
            ' assigned only after that constructor and its InitialiseViewModel call have run.
            Dim newVm = New Contact_SelectDashBoardSummaryByContact_RowNumberViewModel(Me, True) With {.ItemModel = Item}
            ' Each item's load is awaited before the next item is created, so items load in list
            ' order.
            Await newVm.InitialiseDataloadAsync()
        Next
        ' Change is raised once after the loop, followed by a refresh of the collection list.
        RaisePropertyChanged ("VmList")
        RefreshCollectionList()
    End Function

#End Region

End Class

''' <summary>
''' Contact_SelectDashBoardSummaryByContact_RowNumberViewModel Item
''' </summary>
Public Partial Class Contact_SelectDashBoardSummaryByContact_RowNumberViewModel
    Inherits ListItemBaseViewModel

#Region "Variables"
#End Region
#Region "Constructors"

    ''' <summary>
    '''     InstanceConstructor
    ''' </summary>
    ''' <param name="ParentCollection">Collection the instance belongs to</param>
    ''' <param name="Attach">Attach the instance to the collection</param>
    Public Sub New(ParentCollection As Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection, Attach As Boolean)
        ' In design mode the item is not linked to a collection and is not added to any VmList.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                ' The add goes through ParentCollection, which casts the ParentListCollection
                ' assigned just above.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        'Additional Constructors
        ItemTypeDsc = "Contact_SelectDashBoardSummaryByContact_RowNumbers"
        InitialiseViewModel()
    End Sub

#End Region
#Region "Properties"

    Public ReadOnly Property ParentCollection As Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection
        Get
            Return DirectCast(ParentListCollection, Contact_SelectDashBoardSummaryByContact_RowNumberViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' The row model is stored in the untyped ItemModelBase and cast back to the row-number model
    ''' on read.
    ''' </summary>
    Public Property ItemModel As Contact_SelectDashBoardSummaryByContact_RowNumberModel
        Get
            Return DirectCast(ItemModelBase, Contact_SelectDashBoardSummaryByContact_RowNumberModel)
        End Get
        Set(value As Contact_SelectDashBoardSummaryByContact_RowNumberModel)
            ItemModelBase = value
        End Set
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Parents come from the owning collection, so an item without one reports Nothing.
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region
#Region "Commands"

#End Region
#Region "Methods"

#End Region

End Class
