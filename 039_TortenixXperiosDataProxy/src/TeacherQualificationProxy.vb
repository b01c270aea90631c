' Wraps the TeacherQualification server endpoints for TeacherQualificationModel records, turning
' typed arguments into query strings or model payloads and passing them to the inherited Get and
' Update helpers. The constructors choose the database and the API service those helpers use, so
' they take effect before any call is made. After a successful update, each model that was sent
' has its change tracking reset with AcceptAllChanges, so a later list update skips it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Public Class TeacherQualificationProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    ''' <summary>
    ''' With an API key the unauthorised service is used by default, while the key-less overload
    ''' below defaults it to False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
        MyBase.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
    End Sub


    Public Async Function GetTeacherQualificationModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TeacherQualificationModel))
        ' Booleans interpolate as True or False, so the defaults give
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim RequestContent As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of TeacherQualificationModel)("TeacherQualification/GetTeacherQualificationModelList", RequestContent).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherQualificationModelAsync(TeacherQualification As Guid) As Task(Of ServerModelReplyContext(Of TeacherQualificationModel))
        Dim RequestContent As String = $"TeacherQualification={TeacherQualification}"
        ' Unlike the list calls, this passes only the controller name, leaving the rest of the
        ' route to GetModelAsync.
        Return Await GetModelAsync(Of TeacherQualificationModel)("TeacherQualification", RequestContent).ConfigureAwait(False)
    End Function

    Public Async Function GetTeacherQualificationModelListByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TeacherQualificationModel))
        Dim RequestContent As String = $"TeacherID={TeacherID}"
        Return Await GetModelListAsync(Of TeacherQualificationModel)("TeacherQualification/GetTeacherQualificationModelListByTeacherID", RequestContent).ConfigureAwait(False)
    End Function

    Public Async Function UpdateTeacherQualificationModelAsync(TeacherQualificationModel As TeacherQualificationModel) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await UpdateModelAsync(Of TeacherQualificationModel)("TeacherQualification", TeacherQualificationModel).ConfigureAwait(False)
        ' Changes are accepted only on success, so a failed save leaves the model still marked as
        ' changed and it can be sent again.
        If Reply.Success Then
            TeacherQualificationModel.AcceptAllChanges()
        End If
        Return Reply
    End Function

    Public Async Function UpdateTeacherQualificationModelListAsync(TeacherQualificationModels As List(Of TeacherQualificationModel)) As Task(Of ServerReplyContext)
        ' An empty list never reaches the server, and a new ServerReplyContext is returned in its
        ' place.
        If TeacherQualificationModels.Count > 0 Then
            'Filter out any items that have not been added, modified or deleted.
            'We should not be updating items that do not need to be updated.
            Dim ToUpdate = TeacherQualificationModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim Reply As ServerReplyContext = Await UpdateModelListAsync(Of TeacherQualificationModel)("TeacherQualification", ToUpdate).ConfigureAwait(False)
            If Reply.Success Then
                'If all successful, accept all changes.
                For Each Item In ToUpdate
                    Item.AcceptAllChanges
                Next
            End If
            Return Reply
        Else
            'No items passed to the function.
            Return New ServerReplyContext
        End If
    End Function

End Class
