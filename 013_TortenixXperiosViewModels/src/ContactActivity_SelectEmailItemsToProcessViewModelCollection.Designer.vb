Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class ContactActivity_SelectEmailItemsToProcessViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactActivity_SelectEmailItemsToProcessViewModel)

#Region " Constructors "
#Region " New "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' For data which has no relationship with another table. We use the parent container.
    ''' </summary>
    ''' <param name="ParentContainerViewModel"></param>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' For data which IS a dependancy item
    ''' </summary>
    ''' <param name="ParentUpdateableViewModel"></param>
    ''' <param name="ParentContainerViewModel"></param>
    ''' <param name="ParentViewModel"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
#End Region
#Region " ViewModel Management "

#Region " Add New Item "

    Public Overloads Function _
        Add(ByVal ContactActivity_SelectEmailItemsToProcessModel As _
            ContactActivity_SelectEmailItemsToProcessModel) _
        As ContactActivity_SelectEmailItemsToProcessViewModel

        Dim ViewModel As _
            New ContactActivity_SelectEmailItemsToProcessViewModel(Me, True) _
                With {.ItemModel = ContactActivity_SelectEmailItemsToProcessModel}

        Return ViewModel
    End Function

#End Region
#Region " Update Item "

    Public Async Function _
        GetItemsAsync(ContactActivity As _
            Guid) As _
        Task(Of ServerModelListReplyContext(Of ContactActivity_SelectEmailItemsToProcessModel))

        Dim SelectEmailItemsToProcessReply = _
                Await New ContactActivityProxy(UseMaster, False) _
                    .SelectEmailItemsToProcessAsync(ContactActivity)

        Await LoadListAsync(SelectEmailItemsToProcessReply)

        Return SelectEmailItemsToProcessReply
    End Function
#End Region
#Region " Load Item "

    Private Overloads Async Function _
        LoadListAsync(ByVal ServerReply As _
            ServerModelListReplyContext(Of ContactActivity_SelectEmailItemsToProcessModel)) _
        As Task

        If ServerReply.Success = True Then
            VmList.Clear()
            For Each Model In ServerReply.ModelList
                Await New ContactActivity_SelectEmailItemsToProcessViewModel(Me, True) With {.ItemModel = Model} _
                    .InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("vmList")
        End If
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function
#End Region
#End Region
#End Region

End Class
