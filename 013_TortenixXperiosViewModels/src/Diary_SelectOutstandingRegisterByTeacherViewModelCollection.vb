Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The Collection ViewModel controlling the Diary_SelectOutstandingRegisterByTeacherViewModel ViewModels.
''' </summary>
Public Class Diary_SelectOutstandingRegisterByTeacherViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectOutstandingRegisterByTeacherViewModel)

#Region "Constructor"

    ''' <summary>
    ''' This constructor sets no parents and skips both InitialiseViewModel and DefineMenuToolBar.
    ''' </summary>
    Public Sub New()
        'Do nothing
    End Sub

    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

        ' This overload has no updateable parent, so both parent links are cleared and the
        ' collection is marked as not a dependency.
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            ' When no separate parent is given, the updateable parent is also used as
            ' ParentViewModel.
            Me.ParentViewModel = ParentUpdateableViewModel '<-Default ot the updateable viewmodel.
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()

    End Sub

#End Region

#Region "Properties"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Add a new Diary_SelectOutstandingRegisterByTeacherViewModel to the Diary_SelectOutstandingRegisterByTeacherViewModelCollection using the supplied Models.Diary_SelectOutstandingRegisterByTeacherModel
    ''' </summary>
    ''' <param name="Diary_SelectOutstandingRegisterByTeacherModel">A Models.Diary_SelectOutstandingRegisterByTeacherModel which will be added to the new Diary_SelectOutstandingRegisterByTeacherViewModel.ItemModel property.</param>
    ''' <returns>The new Diary_SelectOutstandingRegisterByTeacherViewModel</returns>
    Public Function Add(ByVal Diary_SelectOutstandingRegisterByTeacherModel As Models.Diary_SelectOutstandingRegisterByTeacherModel) As Diary_SelectOutstandingRegisterByTeacherViewModel

        Dim Diary_SelectOutstandingRegisterByTeacher As New Diary_SelectOutstandingRegisterByTeacherViewModel(Me, True)
        Diary_SelectOutstandingRegisterByTeacher.ItemModel = Diary_SelectOutstandingRegisterByTeacherModel
        Return Diary_SelectOutstandingRegisterByTeacher

    End Function

    Public Async Function GetItemsAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Models.Diary_SelectOutstandingRegisterByTeacherModel))

        'Load the raw models from the data proxy
        Dim Proxy As New DiaryProxy(Me.UseMaster, False)
        Dim ServerReply As ServerModelListReplyContext(Of Models.Diary_SelectOutstandingRegisterByTeacherModel)

        ServerReply = Await Proxy.SelectOutstandingRegisterByTeacherAsync(ContactID)
        ' The reply is returned whether or not it succeeded, so the caller must check Success
        ' itself.
        Await Me.LoadListAsync(ServerReply)

        Return ServerReply

    End Function

    ''' <summary>
    ''' Load the list of Diary_SelectOutstandingRegisterByTeacher models into the Collection view model as a list of Diary_SelectOutstandingRegisterByTeacherViewModels.
    ''' </summary>
    ''' <param name="ServerReply">The ModelListReplyContext containing the returning data.</param>
    Private Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of Models.Diary_SelectOutstandingRegisterByTeacherModel)) As Task

        ' A failed reply leaves the existing list as it was instead of clearing it, and the
        ' refresh below still runs either way.
        If ServerReply.Success Then

            'Clear the current list of view Diary_SelectOutstandingRegisterByTeacherViewModels
            Me.VmList.Clear()
            ' An empty ModelList on a successful reply leaves the list empty.
            For Each Diary_SelectOutstandingRegisterByTeacherModel As Models.Diary_SelectOutstandingRegisterByTeacherModel In ServerReply.ModelList
                Dim Diary_SelectOutstandingRegisterByTeacherVm = New Diary_SelectOutstandingRegisterByTeacherViewModel(Me, True)
                Diary_SelectOutstandingRegisterByTeacherVm.ItemModel = Diary_SelectOutstandingRegisterByTeacherModel
                ' Each view model is initialised one at a time, so load time grows with the number
                ' of registers. An exception here stops the loop after the list has already been
                ' cleared.
                Await Diary_SelectOutstandingRegisterByTeacherVm.InitialiseDataloadAsync
            Next

            'Update the observablecollection to the client view (UI)
            RaisePropertyChanged("vmList")

        End If

        'Update the list
        RefreshCollectionList(SetCurrentRecordEnum.DoNotAdjust)

    End Function

#End Region

End Class
