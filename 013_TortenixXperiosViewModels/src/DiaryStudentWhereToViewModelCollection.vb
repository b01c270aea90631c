' Holds the list of DiaryStudentWhereToViewModel items and exposes typed views of the base class's
' list, current item and selected item. Parent view models are reached through the container
' stored by the base constructor, and the updateable parent is derived from that container. Both
' constructors call DefineColumns after the base constructor. The parameterless one is the one
' used by the item's design-mode factory.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios

Partial Public Class DiaryStudentWhereToViewModelCollection
    Inherits ListCollectionBaseViewModel

    Public Event SelectSingleItem_Closing()
    Public Event SelectSingleItem_Finished()

#Region " List Collection Properties "
    ''' <summary>
    ''' DirectCast succeeds only when VmList really is a List(Of DiaryStudentWhereToViewModel).
    ''' Items reach it through DiaryStudentWhereToViewModel's constructor when Attach is True.
    ''' </summary>
    Public ReadOnly Shadows Property ListItems As List(Of DiaryStudentWhereToViewModel)
        Get
            Return DirectCast(MyBase.VmList, List(Of DiaryStudentWhereToViewModel))
        End Get
    End Property
    Public ReadOnly Shadows Property CurrentItem As DiaryStudentWhereToViewModel
        Get
            Return DirectCast(MyBase.CurrentItemBase, DiaryStudentWhereToViewModel)
        End Get
    End Property

#End Region

#Region " Interface Properties "
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel Implements IUpdateableListItems.ParentUpdateableViewModel, IUpdateableListItem.ParentUpdateableViewModel
        Get
            ' A collection made by the parameterless constructor has no container to ask, so this
            ' returns Nothing instead of throwing.
            If ParentContainerViewModel Is Nothing Then Return Nothing

            Return ParentContainerViewModel.ParentUpdateableViewModel
        End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel Implements IListCollectionViewModel.ParentContainerViewModel, IListBaseViewModel.ParentContainerViewModel
        Get
            Return DirectCast(MyBase.FParentContainerViewModel, IContainerViewModel)
        End Get
    End Property

#End Region

#Region " Constructors "
    ReadOnly Property SelectedItem As DiaryStudentWhereToViewModel
        Get
            Return DirectCast(MmSelectedItem, DiaryStudentWhereToViewModel)
        End Get
    End Property
    ''' <summary>
    ''' Used by DiaryStudentWhereToViewModel_DesignMode, which creates the collection without a
    ''' container or a SingleSelect choice.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '-- Define the List/Grid Columns
        Call DefineColumns()

    End Sub


    ''' <summary>
    ''' Constructor for a stand-alone (non-child) collection.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ParentContainerViewModel As IContainerViewModel, SingleSelect As Boolean)
        MyBase.New(ParentContainerViewModel, SingleSelect)

        '-- Define the List/Grid Columns
        Call DefineColumns()

    End Sub


#End Region


End Class
