Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
#If DEBUG Then
Imports System.Diagnostics
#End If
Imports Tortenix.Xperios.Models

''' <summary>Collection viewmodel for Process Make Up Session objects</summary>
Public Class Diary_ProcessMakeUpSessionViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_ProcessMakeUpSessionViewModel)

#Region "Constructors"

    ''' <summary>Standard constructor</summary>
    Public Sub New()
        'This constructor is used when defining bindings in XAML
    End Sub

    ''' <summary>Standard constructor which clears the paren's relationship to this viewmodel. (Should be used for non-dependant viewmodels)</summary>
    ''' <param name="ParentContainerViewModel">Containing viewmodel, used for property modified events.</param>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ' Clearing both parent links and the dependency flag before InitialiseViewModel makes this
        ' list initialise as a standalone view, not as a dependant of another viewmodel.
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
        ' When no immediate parent is given, the dependency parent also serves as the immediate
        ' parent.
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
    ''' <param name="Diary_ProcessMakeUpSessionModel">Existing model</param>
    ''' <returns>Diary_ProcessMakeUpSessionViewModel viewmodel</returns>
    ''' <example>VMObject = Collection.Add(ModelObject)</example>
    Public Function Add(ByVal Diary_ProcessMakeUpSessionModel As Diary_ProcessMakeUpSessionModel) As Diary_ProcessMakeUpSessionViewModel
        ' The constructor with Attach set already appends the item to VmList. The model is
        ' assigned afterwards by the With block, and no data load is run here.
        Return New Diary_ProcessMakeUpSessionViewModel(Me, True) With {.ItemModel = Diary_ProcessMakeUpSessionModel}
    End Function

    ''' <summary>Load data from the server and return a collection model</summary>
    ''' <param name="TeacherDiary">Teacher Diary to be processed for Make Up Sessions</param>
    Public Async Function GetItemsAsync(ByVal TeacherDiary As Guid) As Task(Of ServerModelListReplyContext(Of Diary_ProcessMakeUpSessionModel))
        'Load model
        Dim Result As ServerModelListReplyContext(Of Diary_ProcessMakeUpSessionModel) = Await New Xperios.DataProxy.DiaryProxy(Me.UseMaster, False).ProcessMakeUpSessionAsync(TeacherDiary)

        ' The reply is returned even when Success is False, so the caller can check the outcome
        ' itself.
        Await LoadListAsync(Result)

        Return Result
    End Function

    ''' <summary>Load return data into collection</summary>
    ''' <param name="ServerReply">Data returned from server</param>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_ProcessMakeUpSessionModel)) As Task
        'Check for server error
        If ServerReply.Success = False Then Return

        ' Reached only on success, so a failed reply leaves the previous items in place.
        Me.VmList.Clear()

        For Each MS As Diary_ProcessMakeUpSessionModel In ServerReply.ModelList
            ' Attaching in the constructor is what puts each item into VmList. Items load one
            ' after another, each awaited before the next is built.
            Dim VM As Diary_ProcessMakeUpSessionViewModel = New Diary_ProcessMakeUpSessionViewModel(Me, True) With {.ItemModel = MS}
            Await VM.InitialiseDataloadAsync
        Next

        ' Raised once after the whole list is built rather than once per item.
        RaisePropertyChanged("vmList")

        RefreshCollectionList()
    End Function

#End Region
End Class
