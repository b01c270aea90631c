' Seven async methods fetch list data from routes under "Diary/", each filtered by a single Guid.
' Each method builds a relative route and a "name=value" request string, then hands both to the
' inherited GetModelListAsync. It returns that call's reply context unchanged. Six methods ask for
' DiaryModel elements, while the attendance breakdown asks for its own model type. None of them
' keeps state, so they can be called in any order.
Option Explicit On
Option Infer Off
Option Strict On
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
  Inherits TortenixBaseProxy

#Region "DiaryProxy"

  ''' <summary>
  ''' 根据源活动日记ID获取日记集合
  ''' </summary>
  ''' <param name="OriginalDiaryID">源活动日记ID</param>
  ''' <returns>返回值是一个简单对象。ServerModelListReplyContext.Data是服务器返回值，包含了所需要的数据。</returns>
  Public Async Function GetDiaryModelListByOriginalDiaryIDAsync(ByVal OriginalDiaryID As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
    ' Holds only the filter pair. The route travels as a separate argument, so the base method
    ' receives the two pieces apart.
    Dim sGetData As String
    ' Relative route with no base address. Resolving it to a full endpoint is left to
    ' GetModelListAsync.
    Dim aTargetURL As String = "Diary/GetDiaryModelListByOriginalDiaryID"
    ' The Guid formats in its default "D" form, 36 lowercase hex digits with hyphens, so the value
    ' needs no URL escaping. For example, "OriginalDiaryID=" (16 characters) plus 36 gives a
    ' 52-character request string.
    sGetData = String.Format("OriginalDiaryID={0}", OriginalDiaryID)
    ' ConfigureAwait(False) lets the continuation run off the caller's captured context. A caller
    ' that blocks on the returned task from a UI thread therefore does not deadlock on this await.
    ' Exceptions from the base call propagate unchanged.
    Return Await Me.GetModelListAsync(Of DiaryModel)(aTargetURL, sGetData).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' 根据项目（活动）ID与用户角色获取日记集合
  ''' </summary>
  ''' <param name="EventDelegate">项目（活动）ID与用户角色</param>
  ''' <returns>返回值是一个简单对象。ServerModelListReplyContext.Data是服务器返回值，包含了所需要的数据。</returns>
  Public Async Function GetDiaryModelListByEventDelegateAsync(ByVal EventDelegate As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
    Dim sGetData As String
    Dim aTargetURL As String = "Diary/GetDiaryModelListByEventDelegate"
    ' The key text must match the name the endpoint reads. Here it mirrors the parameter name,
    ' even though the value is a plain Guid.
    sGetData = String.Format("EventDelegate={0}", EventDelegate)
    ' Same pass-through as the other list methods, with DiaryModel as the element type.
    Return Await Me.GetModelListAsync(Of DiaryModel)(aTargetURL, sGetData).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' 根据用户ID获取日记集合
  ''' </summary>
  ''' <param name="GroupMemberID">用户ID</param>
  ''' <returns>返回值是一个简单对象。ServerModelListReplyContext.Data是服务器返回值，包含了所需要的数据。</returns>
  Public Async Function GetDiaryModelListByGroupMemberIDAsync(ByVal GroupMemberID As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
    Dim sGetData As String
    Dim aTargetURL As String = "Diary/GetDiaryModelListByGroupMemberID"
    ' Key and route share the GroupMemberID name, so renaming one without the other would send a
    ' mismatched filter.
    sGetData = String.Format("GroupMemberID={0}", GroupMemberID)
    Return Await Me.GetModelListAsync(Of DiaryModel)(aTargetURL, sGetData).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' 根据录入人获取日记集合
  ''' </summary>
  ''' <param name="RegisterKey">录入人</param>
  ''' <returns>返回值是一个简单对象。ServerModelListReplyContext.Data是服务器返回值，包含了所需要的数据。</returns>
  Public Async Function GetDiaryModelListByRegisterKeyAsync(ByVal RegisterKey As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
    Dim sGetData As String
    Dim aTargetURL As String = "Diary/GetDiaryModelListByRegisterKey"
    ' The RegisterKey filter follows the same name=Guid shape as the rest.
    sGetData = String.Format("RegisterKey={0}", RegisterKey)
    Return Await Me.GetModelListAsync(Of DiaryModel)(aTargetURL, sGetData).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' 根据学校ID获取日记集合
  ''' </summary>
  ''' <param name="SchoolID">学校ID</param>
  ''' <returns>返回值是一个简单对象。ServerModelListReplyContext.Data是服务器返回值，包含了所需要的数据。</returns>
  Public Async Function GetDiaryModelListBySchoolIDAsync(ByVal SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
    Dim sGetData As String
    Dim aTargetURL As String = "Diary/GetDiaryModelListBySchoolID"
    ' The SchoolID filter is formatted exactly like the other Guid keys.
    sGetData = String.Format("SchoolID={0}", SchoolID)
    Return Await Me.GetModelListAsync(Of DiaryModel)(aTargetURL, sGetData).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' 根据活动计划年选取活动记录人数分布
  ''' </summary>
  ''' <param name="ActivityPlanYear">活动计划年ID</param>
  ''' <returns>返回值是一个简单对象。ServerModelListReplyContext.Data是服务器返回值，包含了所需要的数据。</returns>
  Public Async Function SelectAttendanceBreakdownByActivityPlanYearAsync(ByVal ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectAttendanceBreakdownByActivityPlanYearModel))
    Dim sGetData As String
    Dim aTargetURL As String = "Diary/SelectAttendanceBreakdownByActivityPlanYear"
    ' The key name matches the parameter, ActivityPlanYear, whose value is a Guid rather than a
    ' numeric year.
    sGetData = String.Format("ActivityPlanYear={0}", ActivityPlanYear)
    ' The type argument sets the reply's element type. Changing this route therefore also needs
    ' the matching model type, or the reply will not fit DiaryModel-style handling.
    Return Await Me.GetModelListAsync(Of Diary_SelectAttendanceBreakdownByActivityPlanYearModel)(aTargetURL, sGetData).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' 根据成效目标ID获取日记集合
  ''' </summary>
  ''' <param name="TaskResult">成效目标ID</param>
  ''' <returns>返回值是一个简单对象。ServerModelListReplyContext.Data是服务器返回值，包含了所需要的数据。</returns>
  Public Async Function GetDiaryModelListByTaskResultAsync(ByVal TaskResult As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
    Dim sGetData As String
    Dim aTargetURL As String = "Diary/GetDiaryModelListByTaskResult"
    ' Same shape as the other diary list requests: name, equals sign, Guid.
    sGetData = String.Format("TaskResult={0}", TaskResult)
    ' The await mirrors the other methods, so callers get the base reply context as is.
    Return Await Me.GetModelListAsync(Of DiaryModel)(aTargetURL, sGetData).ConfigureAwait(False)
  End Function

#End Region

End Class 'DiaryProxy
