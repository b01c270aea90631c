Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
#If DEBUG Then
Imports System.Diagnostics
#End If
Imports Tortenix.Xperios.Models

''' <summary>Collection viewmodel for Select Activity Plans In Week By Teacher objects</summary>
Public Class Diary_SelectActivityPlansInWeekByTeacherViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectActivityPlansInWeekByTeacherViewModel)

#Region "Constructors"

    ''' <summary>Standard constructor</summary>
    Public Sub New()
        'This constructor is used when defining bindings in XAML
    End Sub

    ''' <summary>Standard constructor which clears the paren's relationship to this viewmodel. (Should be used for non-dependant viewmodels)</summary>
    ''' <param name="ParentContainerViewModel">Containing viewmodel, used for property modified events.</param>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ' Both parent links are cleared and the dependency flag is set to False before
        ' initialisation, so this list initialises as a standalone view.
        MyClass.ParentUpdateableViewModel = Nothing
        MyClass.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        MyClass.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>Parent viewmodel</summary>
    ''' <param name="ParentUpdateableViewModel">Parent viewmodel which contains this viewmodel as a dependant.</param>
    ''' <param name="ParentContainerViewModel">Parent viewmodel, used for property modified events.</param>
    ''' <param name="ParentViewModel">Immediate parent viewmodel, which may be different to the dependancy parent</param>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyClass.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' Without an explicit immediate parent, the dependency parent is used for both roles.
        If ParentViewModel Is Nothing Then
            MyClass.ParentViewModel = ParentUpdateableViewModel
        Else
            MyClass.ParentViewModel = ParentViewModel
        End If
        MyClass.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region
#Region "Functions"

    ''' <summary>Create a viewmodel for given model</summary>
    ''' <param name="Diary_SelectActivityPlansInWeekByTeacherModel">Existing model</param>
    ''' <returns>Diary_SelectActivityPlansInWeekByTeacherViewModel viewmodel</returns>
    ''' <example>VMObject = Collection.Add(ModelObject)</example>
    Public Function Add(ByVal Diary_SelectActivityPlansInWeekByTeacherModel As Diary_SelectActivityPlansInWeekByTeacherModel) As Diary_SelectActivityPlansInWeekByTeacherViewModel
        ' The item is added to VmList by its constructor. The model is set only after
        ' construction, and no data load runs here.
        Return New Diary_SelectActivityPlansInWeekByTeacherViewModel(Me, True) With {.ItemModel = Diary_SelectActivityPlansInWeekByTeacherModel}
    End Function

    ''' <summary>Load data from the server and return a collection model</summary>
    ''' <param name="WeekStart">Monday of the required week</param>
    ''' <param name="TeacherID">Teacher ID</param>
    Public Async Function GetItemsAsync(ByVal WeekStart As Date,
                                        ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectActivityPlansInWeekByTeacherModel))
        'Load model
        Dim Result As ServerModelListReplyContext(Of Diary_SelectActivityPlansInWeekByTeacherModel) = Await New Xperios.DataProxy.DiaryProxy(Me.UseMaster, False).SelectActivityPlansInWeekByTeacherAsync(WeekStart,
                                                                                                                               TeacherID)

        ' WeekStart is passed to the server as given, and nothing here moves it to a Monday. The
        ' reply is returned even on failure so the caller can check Success.
        Await LoadListAsync(Result)

        Return Result
    End Function

    ''' <summary>Load return data into collection</summary>
    ''' <param name="ServerReply">Data returned from server</param>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectActivityPlansInWeekByTeacherModel)) As Task
        'Check for server error
        If ServerReply.Success = False Then Return

        ' Runs only after a successful reply, so a failure keeps the current items.
        Me.VmList.Clear()

        For Each MSModel In ServerReply.ModelList
            ' Each item joins VmList through its constructor. Loads are awaited in sequence, one
            ' item at a time.
            Dim VM As Diary_SelectActivityPlansInWeekByTeacherViewModel = New Diary_SelectActivityPlansInWeekByTeacherViewModel(Me, True) With {.ItemModel = MSModel}
            Await VM.InitialiseDataloadAsync
        Next

        ' Notified once for the whole batch, after every item has loaded.
        RaisePropertyChanged("vmList")

        RefreshCollectionList()
    End Function

#End Region
End Class
