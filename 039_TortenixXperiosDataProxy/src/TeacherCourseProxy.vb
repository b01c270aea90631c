Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


''' <summary>
''' A teacher's courses on the data server, as TeacherQualificationProxy serves the qualifications.
''' </summary>
Public Class TeacherCourseProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
    End Sub

    Public Async Function GetTeacherCourseModelListByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TeacherCourseModel))
        Dim RequestContent As String = $"TeacherID={TeacherID}"
        Return Await GetModelListAsync(Of TeacherCourseModel)("TeacherCourse/GetTeacherCourseModelListByTeacherID", RequestContent).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends the added, changed and deleted courses of the list; their changes are accepted once
    ''' the whole list has saved. An empty list makes no call.
    ''' </summary>
    Public Async Function UpdateTeacherCourseModelListAsync(TeacherCourseModels As List(Of TeacherCourseModel)) As Task(Of ServerReplyContext)
        If TeacherCourseModels.Count = 0 Then Return New ServerReplyContext
        Dim ToUpdate = TeacherCourseModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
        Dim Reply As ServerReplyContext = Await UpdateModelListAsync(Of TeacherCourseModel)("TeacherCourse", ToUpdate).ConfigureAwait(False)
        If Reply.Success Then
            For Each Item In ToUpdate
                Item.AcceptAllChanges()
            Next
        End If
        Return Reply
    End Function

End Class
