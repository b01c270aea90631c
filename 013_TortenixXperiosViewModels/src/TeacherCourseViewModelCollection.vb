Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' A teacher's courses, loaded by the teacher's ID and saved together with the teacher, on the
''' pattern of TeacherQualificationViewModelCollection.
''' </summary>
Public Class TeacherCourseViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherCourseViewModel)

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel,
                   Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' The courses of TeacherID, loaded into the collection (ClearList replaces what it held). A
    ''' failed reply leaves the collection as it was.
    ''' </summary>
    Public Async Function GetItemsByTeacherIDAsync(TeacherID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherCourseModel))
        Dim ServerReply As ServerModelListReplyContext(Of TeacherCourseModel) =
            Await New TeacherCourseProxy(UseMaster).GetTeacherCourseModelListByTeacherIDAsync(TeacherID)
        If ServerReply.Success Then
            If ClearList Then VmList.Clear()
            For Each itm In ServerReply.ModelList
                Await New TeacherCourseViewModel(Me, True, itm).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Saves the courses whose state ObjectStateAction names in one list, runs each saved course's
    ''' after-update code, and drops the deleted ones from the collection. The first failure is
    ''' returned and leaves the rest unsaved.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.Update) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim ModelList As List(Of TeacherCourseModel) =
            VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(x) x.ItemModel).ToList()
        If ModelList.Count > 0 Then
            ServerReply = Await New TeacherCourseProxy(UseMaster).UpdateTeacherCourseModelListAsync(ModelList)
            If Not ServerReply.Success Then Return ServerReply
            For Each itm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted).ToList
                ServerReply = Await itm.AfterUpdateUserCodeAsync
                If Not ServerReply.Success Then Return ServerReply
            Next
        End If
        For Each vm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModel.ObjectState = ObjectStateEnum.Deleted).ToList
            VmList.Remove(vm)
        Next
        Return ServerReply
    End Function

End Class
