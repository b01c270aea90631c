' Holds the list of diary item view models built from model records, and links them to their
' parent view models. Each constructor sets the parent links before calling InitialiseViewModel
' and DefineMenuToolBar. LoadListAsync clears the list, wraps each model in a new item, awaits
' each item's data load in turn, then raises a change notice and makes the first record current.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels

Public Class TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModelCollection
Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModel)

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
            ' With only a container parent, items reading ParentUpdateableViewModel through this
            ' collection get Nothing.
            Me.ParentUpdateableViewModel = Nothing
            Me.ParentViewModel = Nothing
            Me.IsDependancyViewModel = False
            Me.ParentContainerViewModel = ParentContainerViewModel
            Call InitialiseViewModel()
            Call DefineMenuToolBar()
        End Sub

        Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
            Me.ParentUpdateableViewModel = ParentUpdateableViewModel
            If Not ParentViewModel Is Nothing Then
                Me.ParentViewModel = ParentViewModel
            Else
                ' Falls back to the updateable parent, so ParentViewModel is set whenever an
                ' updateable parent is given.
                Me.ParentViewModel = ParentUpdateableViewModel
            End If

            Me.ParentContainerViewModel = ParentContainerViewModel
            Call InitialiseViewModel()
            Call DefineMenuToolBar()
        End Sub

#End Region

#Region "Load List Procedures"

    ''' <summary>
    ''' Loads the list against the data model
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend Async Function LoadListAsync(ByVal ModelList As List(Of TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDModel)) As Task

        ' Clear the list
        Me.VmList.Clear()

        For Each Model In ModelList
            ' Passing True makes the item add itself to VmList outside design mode, so adding it
            ' here too would list it twice.
            Dim NewViewModel As New TuitionApplicant_SelectInForceTeachersandLessons_DiaryIDViewModel(Me, True)
            NewViewModel.ItemModel = Model ' Load the new Model

            ' Awaited one at a time, after ItemModel is set, so items load in model order.
            Await NewViewModel.InitialiseDataloadAsync()

        Next

        ' Notify that the list has changed
        RaisePropertyChanged("vmList")

        ' Refresh the list
        Call RefreshCollectionList(SetCurrentRecordEnum.First)

    End Function

#End Region


End Class
