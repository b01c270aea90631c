Option Strict On

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels


Public Class SLARequestChange_SelectBySchoolViewModelCollection

    Inherits ListBaseViewModelCollection(Of SLARequestChange_SelectBySchoolViewModel)


#Region " Constructors "

    '
    'Default constructor
    '
    Public Sub New()
    End Sub

    '
    'Note: Parental Instance prevent "Circular References"
    '

    '
    'View bound constructor (entry point)
    '
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

        'set base view binding context
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        'initialise viewModel
        InitialiseViewModel()

        'display menu/toolbar
        DefineMenuToolBar()

    End Sub

    '
    'Note: Parental Instance prevent "Circular References"
    '
    'Parent passing constructor
    '
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
            ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        'set base view binding context
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentUpdateableViewModel Else Me.ParentViewModel = ParentViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        'initialise viewModel
        InitialiseViewModel()

        'display menu/toolbar
        DefineMenuToolBar()

    End Sub

#End Region


#Region " Add "

    Public Overloads Function Add(ByVal SLARequestChange_SelectBySchoolModel As SLARequestChange_SelectBySchoolModel) As SLARequestChange_SelectBySchoolViewModel
        Return New SLARequestChange_SelectBySchoolViewModel(Me, True) With {.ItemModel = SLARequestChange_SelectBySchoolModel}
    End Function

#End Region


#Region " GetItems "

    Public Async Function GetItemsAsync(ByVal SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of SLARequestChange_SelectBySchoolModel))
        Dim ServerReply = Await (New SLARequestChangeProxy(UseMaster, False)).SelectBySchoolAsync(SchoolID)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of SLARequestChange_SelectBySchoolModel)) As Task

        'check for successful load
        If ServerReply.Success Then

            'Empty Collection
            VmList.Clear()

            'process models returned from call
            For Each Item In ServerReply.ModelList
                Await (New SLARequestChange_SelectBySchoolViewModel(Me, True) With {.ItemModel = Item}).InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("vmList")

        End If

        'refresh any collection sorting/filtering and select first list item as current
        '    Note: This is then triggers the MasterView/PopOut view
        RefreshCollectionList(SetCurrentRecordEnum.First)

    End Function

#End Region


End Class
