' Loads the pupils for one activity plan year into a list of item view models. GetItemsAsync asks
' the tuition applicant proxy for the rows, passes the reply to LoadListAsync, and returns that
' reply so callers can check whether it succeeded. LoadListAsync wraps each returned model through
' Add and waits for each item's data load in turn. The constructors set the parent links before
' initialising the view model and defining the menu toolbar.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class TuitionApplicant_SelectPupilsByActivityPlanYearViewModelCollection : Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectPupilsByActivityPlanYearViewModel)

#Region "Constructors"

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)

        'Update/Delete ViewModel properties
        Me.ParentUpdateableViewModel = Nothing

        'Parent ViewModel properties
        Me.ParentViewModel = Nothing

        'Dependancy ViewModel
        MyBase.IsDependancyViewModel = False

        'Container ViewModel properties
        Me.ParentContainerViewModel = ParentContainerViewModel

        'Initialise the ViewModel
        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

    Public Sub New(ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)
        MyBase.new()

        'Update/Delete ViewModel properties
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        'Parent ViewModel properties
        If ParentViewModel Is Nothing Then
            ' When no separate parent view model is passed, the updateable parent also serves as
            ' the parent view model.
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        'Container ViewModel properties
        Me.ParentContainerViewModel = ParentContainerViewModel

        'Initialise the ViewModel
        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

#End Region

#Region "CreateViewModelItemMethods"

    Public Function Add(TuitionApplicant_SelectPupilsByActivityPlanYearModel As TuitionApplicant_SelectPupilsByActivityPlanYearModel) As TuitionApplicant_SelectPupilsByActivityPlanYearViewModel

        ' Each item is built with this collection as its owner and gets the server model as its
        ' ItemModel.
        Add = New TuitionApplicant_SelectPupilsByActivityPlanYearViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectPupilsByActivityPlanYearModel}

        Return Add

    End Function

#End Region

#Region "GetItemsMethods"

    Public Async Function GetItemsAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectPupilsByActivityPlanYearModel))

        'Retrieve the items from the server
        Dim ServerReply = Await New TuitionApplicantProxy(MyBase.UseMaster, False).SelectPupilsByActivityPlanYearAsync(ActivityPlanYear)

        ' The list is loaded before the reply is returned, so the collection is already filled
        ' when the caller's await completes.
        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function

#End Region

#Region "LoadListFromModelCollectionMethods"

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectPupilsByActivityPlanYearModel)) As Task

        'Clear the collection components
        If ServerReply.Success = True Then
            ' Existing items stay in place when the server call fails, so a failed refresh does
            ' not empty the list.
            VmList.Clear()
        End If

        'Load the ViewModels from the xmodels
        For Each TuitionApplicant_SelectPupilsByActivityPlanYearModel In ServerReply.ModelList

            ' Items load one after another, and each data load finishes before the next model is
            ' wrapped.
            Await Add(TuitionApplicant_SelectPupilsByActivityPlanYearModel).InitialiseDataloadAsync

        Next

        'Raise property changed to rearrange all ViewModels in the view
        If ServerReply.Success = True Then
            Me.RaisePropertyChanged("vmList")
        End If

        ' The refresh runs whether or not the server call succeeded.
        RefreshCollectionList()

    End Function

#End Region

End Class
