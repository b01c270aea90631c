' Wraps calls to the "StudyMemberItem" server endpoints, passing each one through the base proxy's
' GetListAsync, GetAsync, UpdateAsync and UpdateListAsync helpers. Reads build a query string from
' their arguments and return the helper's reply context unchanged. Writes send models and, once
' the server reports success, call AcceptAllChanges so the local models stop counting as changed.
' Every request method has an optional UseMaster flag that is passed straight to the base helper.
Imports Tortenix.Core
Imports Tortenix.Models

Public Class StudyMemberItemProxy
    Inherits TortenixBaseProxy
    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(APIKey As String)
        MyBase.New
        ' Stores the key on the inherited APIKey property after the base constructor has run.
        Me.APIKey = APIKey
    End Sub

#Region "READ"
    ''' <param name="IncludeArchive" >如果为 true 会返回已经归档的数据</param>
    ''' <param name="Offset">分页器偏移量 就是跳过 Offset 条</param>
    ''' <param name="Take">分页器页容量 </param>
    ''' <returns>获取到的记录</returns>
    Public Async Function GetStudyMemberItemListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        ' Values are interpolated without URL encoding, and Booleans render as "True" or "False".
        ' For example, IncludeArchive=True&Offset=20&Take=10 skips 20 records and returns the next
        ' 10.
        Dim Pramas As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of StudyMemberItemModel)("StudyMemberItem/GetStudyMemberItemListAsync", Pramas, UseMaster).ConfigureAwait(False)
    End Function


    ''' <param name="StudyMemberItem">记录的 ID</param>
    ''' <returns>获取到的记录</returns>
    Public Async Function GetStudyMemberItemAsync(StudyMemberItem As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of StudyMemberItemModel))
        Dim Pramas As String = $"StudyMemberItem={StudyMemberItem}"
        ' Unlike the list reads, this uses the bare resource path "StudyMemberItem" and sends the
        ' ID as a query parameter.
        Return Await GetAsync(Of StudyMemberItemModel)("StudyMemberItem", Pramas, UseMaster).ConfigureAwait(False)
    End Function


    ''' <param name="StudyItem">StudyItem 的 ID</param>
    ''' <returns>获取到的记录</returns>
    Public Async Function GetStudyMemberItemByStudyItemAsync(StudyItem As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        Dim Pramas As String = $"StudyItem={StudyItem}"
        Return Await GetListAsync(Of StudyMemberItemModel)("StudyMemberItem/GetStudyMemberItemByStudyItemAsync", Pramas, UseMaster).ConfigureAwait(False)
    End Function


    ''' <param name="StudyMember">StudyMember 的 ID</param>
    ''' <returns>获取到的记录</returns>
    Public Async Function GetStudyMemberItemByStudyMemberAsync(StudyMember As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberItemModel))
        Dim Pramas As String = $"StudyMember={StudyMember}"
        Return Await GetListAsync(Of StudyMemberItemModel)("StudyMemberItem/GetStudyMemberItemByStudyMemberAsync", Pramas, UseMaster).ConfigureAwait(False)
    End Function

#End Region

    ''' <param name="StudyMemberItemModel">发送的记录</param>
    ''' <returns>请求的回复上下文</returns>
    Public Async Function UpdateStudyMemberItemAsync(StudyMemberItemModel As StudyMemberItemModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim _Response As ServerReplyContext = Await UpdateAsync(Of StudyMemberItemModel)("StudyMemberItem", StudyMemberItemModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only on success, so a failed update leaves the model marked as
        ' changed and it can be sent again.
        If _Response.Success Then
            StudyMemberItemModel.AcceptAllChanges()
        End If
        Return _Response
    End Function

    ''' <summary>
    ''' 批量上传更新记录
    ''' </summary>
    ''' <param name="StudyMemberItemModels">批量上传的记录</param>
    ''' <param name="UseMaster">是否使用主服务器，默认为 false</param>
    ''' <returns>请求的回复上下文</returns>
    Public Async Function UpdateStudyMemberItemListAsync(StudyMemberItemModels As List(Of StudyMemberItemModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty list skips the request and returns a new ServerReplyContext with that type's
        ' default values. A Nothing list throws here.
        If StudyMemberItemModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. If none changed, the empty filtered
            ' list is still sent to the server.
            Dim _Models As List(Of StudyMemberItemModel) = StudyMemberItemModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim _Response As ServerReplyContext = Await UpdateListAsync(Of StudyMemberItemModel)("StudyMemberItem", _Models, UseMaster).ConfigureAwait(False)
            If _Response.Success Then
                ' Only the models that were sent accept their changes. For example, of five models
                ' with two edited, just those two are reset.
                For Each item As StudyMemberItemModel In _Models
                    item.AcceptAllChanges()
                Next
            End If
            Return _Response
        Else
            Return New ServerReplyContext
        End If

    End Function


End Class
