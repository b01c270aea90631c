Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' The rights of one user group, held by the user group record card: built from the group
''' model's UserGroupRightModels when the record is loaded, or from the lookup rows when the
''' record is only expanded.
''' </summary>
Public Class UserGroupRightViewModelCollection
    Inherits ListBaseViewModelCollection(Of UserGroupRightViewModel)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As ICommonViewModel = Nothing,
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region "LoadList"

    ''' <summary>
    ''' Builds vmList from the group model's rights.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of UserGroupRightModel))
        vmList = New ObjectModel.ObservableCollection(Of UserGroupRightViewModel)
        For Each Model As UserGroupRightModel In ItemList
            Dim RightViewModel As New UserGroupRightViewModel(Me, True) With {.ItemModel = Model}
        Next
        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' Lists the group's rights from the lookup table, for a record that is only expanded.
    ''' </summary>
    Public Async Function LoadUserGroupRightLookups(ByVal UserGroup As Guid) As Task(Of ServerReplyContext)
        Dim Reply As ServerModelListReplyContext(Of LKUserGroupRightModel) = Await New UserGroupRightProxy().UserGroupRightLookupByUserGroupAsync(UserGroup, False)
        If Reply.Success Then
            vmList.Clear()
            For Each LKModel As LKUserGroupRightModel In Reply.ModelList
                Dim RightViewModel As New UserGroupRightViewModel(Me, True) With {.LKViewModel = New LKUserGroupRightViewModel With {.LKUserGroupRightModel = LKModel}}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' After a save, each right's lookup row takes the saved values, and rights deleted by the
    ''' save leave the list, so the expanded view shows what is stored.
    ''' </summary>
    Public Sub RefreshUserGroupRightsLookup()
        For Each RightViewModel In vmList.Where(Function(x) x.ItemModel IsNot Nothing).ToList
            If RightViewModel.ItemModel.IsDeleted Then
                vmList.Remove(RightViewModel)
            Else
                RightViewModel.LKViewModel = New LKUserGroupRightViewModel With {.LKUserGroupRightModel = New LKUserGroupRightModel With {
                    .UserGroupRight = RightViewModel.UserGroupRight, .UserGroup = RightViewModel.UserGroup, .FunctionKey = RightViewModel.FunctionKey,
                    .ReadAccess = RightViewModel.ReadAccess, .WriteAccess = RightViewModel.WriteAccess, .ExecuteAccess = RightViewModel.ExecuteAccess}}
            End If
        Next
        RaisePropertyChanged("vmFilteredList")
    End Sub

#End Region

#Region "Add"

    Public Function Add(ByVal UserGroupRightModel As UserGroupRightModel) As UserGroupRightViewModel
        Return New UserGroupRightViewModel(Me, True) With {.ID = UserGroupRightModel.UserGroupRight, .ItemModelBase = UserGroupRightModel}
    End Function

#End Region

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault()?.RaisePropertyChanged("")
    End Sub

    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

End Class
