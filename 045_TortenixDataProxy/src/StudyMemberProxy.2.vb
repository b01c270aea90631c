' Reads student-member records through inherited base-proxy calls. Every method formats one Guid
' into a "Name=value" criteria string and passes it to GetAsync or GetListAsync, together with a
' route name and the UseMaster flag. The single-record read goes to route "StudyMember" and yields
' one model reply. Each lookup by a related key goes to "StudyMember/" plus its own method name
' and yields a list reply. This part of the class holds no fields, so calls share no state and may
' run in any order.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' 读取 已有数据
    ''' </summary>
    ''' <param name="StudyMember">数据的唯一标识符</param>
    ''' <param name="UseMaster">强制使用主服务器</param>
    ''' <returns>获取一个用户学员</returns>
    <DebuggerStepThrough>
    Public Async Function GetStudyMemberAsync(StudyMember As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of StudyMemberModel))
        ' Interpolating a Guid uses its default hyphenated form, so the criteria reads
        ' StudyMember= followed by 36 characters of hex digits and hyphens.
        Dim Criteria As String = $"StudyMember={StudyMember}"
        ' ConfigureAwait(False) lets the continuation resume without the caller's synchronization
        ' context, so a caller that blocks on this task from a UI thread does not deadlock.
        Return Await GetAsync(Of StudyMemberModel)("StudyMember", Criteria, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' （易读版）读取 学员(StudyMember) 账单  
    ''' </summary>
    ''' <param name="Bursary2">财政年度</param>
    ''' <param name="UseMaster">强制使用主服务器</param>
    ''' <returns>返回 账单(StudyMember) 对象集</returns>
    <DebuggerStepThrough>
    Public Async Function GetStudyMemberByBursary2Async(Bursary2 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        Dim Criteria As String
        ' The name before "=" is always the parameter's own name, and every lookup below builds
        ' its criteria the same way.
        Criteria = $"Bursary2={Bursary2}"

        ' The route is a string literal that repeats the method name, Async suffix included, so
        ' renaming the method leaves the route unchanged.
        Return Await GetListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberByBursary2Async", Criteria, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' （易读版）读取 学员(StudyMember) 账单  
    ''' </summary>
    ''' <param name="PreviousStudyMember">前一账单</param>
    ''' <param name="UseMaster">强制使用主服务器</param>
    ''' <returns>返回 账单(StudyMember) 对象集</returns>
    <DebuggerStepThrough>
    Public Async Function GetStudyMemberByPreviousStudyMemberAsync(PreviousStudyMember As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        Dim Criteria As String
        Criteria = $"PreviousStudyMember={PreviousStudyMember}"

        ' The criteria shape is the same as in the single read, but the reply is a list context,
        ' so callers get a collection rather than one model.
        Return Await GetListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberByPreviousStudyMemberAsync", Criteria, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' （易读版）读取 学员(StudyMember) 账单  
    ''' </summary>
    ''' <param name="Study">学科科目</param>
    ''' <param name="UseMaster">强制使用主服务器</param>
    ''' <returns>返回 账单(StudyMember) 对象集</returns>
    <DebuggerStepThrough>
    Public Async Function GetStudyMemberByStudyAsync(Study As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        Dim Criteria As String
        Criteria = $"Study={Study}"

        ' Only the criteria field and the route suffix differ from the lookups above.
        Return Await GetListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberByStudyAsync", Criteria, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' （易读版）读取 学员(StudyMember) 账单  
    ''' </summary>
    ''' <param name="InvoiceTransID">Invoice of Config Change</param>
    ''' <param name="UseMaster">强制使用主服务器</param>
    ''' <returns>返回 账单(StudyMember) 对象集</returns>
    <DebuggerStepThrough>
    Public Async Function GetStudyMemberByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        Dim Criteria As String
        Criteria = $"InvoiceTransID={InvoiceTransID}"

        ' InvoiceTransID is sent under its exact parameter name as the filter key.
        Return Await GetListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberByInvoiceTransIDAsync", Criteria, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' （易读版）读取 学员(StudyMember) 账单  
    ''' </summary>
    ''' <param name="Debtor">被指派人</param>
    ''' <param name="UseMaster">强制使用主服务器</param>
    ''' <returns>返回 账单(StudyMember) 对象集</returns>
    <DebuggerStepThrough>
    Public Async Function GetStudyMemberByDebtorAsync(Debtor As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        Dim Criteria As String
        Criteria = $"Debtor={Debtor}"

        ' UseMaster is passed through unchanged and defaults to False when the caller omits it.
        Return Await GetListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberByDebtorAsync", Criteria, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' （易读版）读取 学员(StudyMember) 账单  
    ''' </summary>
    ''' <param name="PupilID">线上学员ID</param>
    ''' <param name="UseMaster">强制使用主服务器</param>
    ''' <returns>返回 账单(StudyMember) 对象集</returns>
    <DebuggerStepThrough>
    Public Async Function GetStudyMemberByPupilIDAsync(PupilID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        Dim Criteria As String
        Criteria = $"PupilID={PupilID}"

        ' Like each lookup here, the result is awaited and returned without any further
        ' processing.
        Return Await GetListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberByPupilIDAsync", Criteria, UseMaster).ConfigureAwait(False)

    End Function


End Class
