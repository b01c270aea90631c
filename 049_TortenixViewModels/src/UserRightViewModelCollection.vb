Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The user groups one user belongs to, held by the user record card: built from the user
''' model's UserRightModels when the record is loaded, or from the lookup rows when the record
''' is only expanded.
''' </summary>
Public Class UserRightViewModelCollection
    Inherits ListBaseViewModelCollection(Of UserRightViewModel)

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
    ''' Builds vmList from the user model's rights.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of UserRightModel))
        vmList = New ObjectModel.ObservableCollection(Of UserRightViewModel)
        For Each Model As UserRightModel In ItemList
            Dim RightViewModel As New UserRightViewModel(Me, True) With {.ItemModel = Model}
        Next
        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' Lists the user's groups from the lookup table, for a user that is only expanded.
    ''' </summary>
    Public Async Function LoadUserRightByUserIDAsync(ByVal UserID As Guid) As Task(Of ServerReplyContext)
        Dim Reply = Await New Tortenix.Xperios.DataProxy.UserRightProxy().UserRightLookupByUserIDAsync(UserID)
        If Reply.Success Then
            vmList.Clear()
            For Each LKModel As LKUserRightModel In Reply.ModelList
                Dim RightViewModel As New UserRightViewModel(Me, True) With {.LKViewModel = New LKUserRightViewModel With {.LKUserRightModel = LKModel}}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        Return Reply
    End Function

#End Region

#Region "Add"

    Public Function Add(ByVal UserRightModel As UserRightModel) As UserRightViewModel
        Return New UserRightViewModel(Me, True) With {.ID = UserRightModel.UserRight, .ItemModelBase = UserRightModel}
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
