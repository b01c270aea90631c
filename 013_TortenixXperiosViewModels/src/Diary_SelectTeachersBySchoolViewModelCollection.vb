' Loads the teachers for one school and academic year from the server into the inherited list of
' view models. GetItemsAsync asks a DiaryProxy, built with UseMaster, for the data. LoadListAsync
' then wraps each returned model in a view model, awaits its data load and moves the collection to
' its first record. The constructors set the parent links before initialising the view model and
' its menu toolbar.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class Diary_SelectTeachersBySchoolViewModelCollection

    Inherits ListBaseViewModelCollection(Of Diary_SelectTeachersBySchoolViewModel)

#Region "Constructors"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets no updateable or plain parent and marks the view model as not a dependency. Only the
    ''' container reference is kept.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel
        Call InitialiseViewModel()
        Call DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted, it falls back to ParentUpdateableViewModel, so both parent
    ''' references point at the same object.
    ''' </summary>
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

        Call InitialiseViewModel()
        Call DefineMenuToolBar()

    End Sub

#End Region

#Region "Collection Model manipulation"

    Public Overloads Function Add(Diary_SelectTeachersBySchoolModel As Diary_SelectTeachersBySchoolModel) As Diary_SelectTeachersBySchoolViewModel
        ' Creates a view model owned by this collection for one model and returns it to the
        ' caller.
        Dim oViewModel = New Diary_SelectTeachersBySchoolViewModel(Me, True)
        oViewModel.ItemModel = Diary_SelectTeachersBySchoolModel

        Return oViewModel

    End Function

#End Region

#Region "GetItems methods"

    Public Overloads Async Function GetItemsAsync(SchoolID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectTeachersBySchoolModel))

        Dim Proxy = New DiaryProxy(Me.UseMaster, False)
        Dim ServerReply = Await Proxy.SelectTeachersBySchoolAsync(SchoolID, AcademicYear)

        Await LoadListAsync(ServerReply)

        ' Returns the raw server reply so callers can check Success themselves. The list has
        ' already been reloaded by then.
        Return ServerReply

    End Function


    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectTeachersBySchoolModel)) As Task
        If ServerReply.Success = True Then
            ' The old items are cleared only after a successful reply. A failed reply leaves the
            ' current list as it was.
            Me.VmList.Clear()

            For Each Diary_SelectTeachersBySchoolModel In ServerReply.ModelList
                Dim oViewModel = New Diary_SelectTeachersBySchoolViewModel(Me, True)
                oViewModel.ItemModel = Diary_SelectTeachersBySchoolModel
                ' Each item's data load is awaited in turn, so items load one at a time in server
                ' order.
                Await oViewModel.InitialiseDataloadAsync()

            Next
            Me.RaisePropertyChanged("vmList")

        End If
        ' Runs on success and failure alike.
        Call Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function


#End Region


End Class
