' Fetches lists of ExamSessionModel records filtered by one Guid, with one method per filter
' field. Each method formats its Guid into a single "Key=value" string and passes it to
' GetListAsync, along with a fixed route text and the UseMaster flag. It then returns that call's
' reply unchanged. No state is shared between the methods, so as far as this code goes they can be
' called in any order or at the same time.
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ExamSessionProxy
    Inherits TortenixBaseProxy

#Region "GetExamSessionByLedgerCodeAsync"

    ''' <summary>
    ''' Guid.Empty is not rejected here and is sent like any other value; UseMaster defaults to
    ''' False and is passed on as is.
    ''' </summary>
    Public Async Function GetExamSessionByLedgerCodeAsync(ByVal LedgerCode As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        ' A Guid formats in its default hyphenated form, so 3f2504e0-4f89-11d3-9a0c-0305e82c3301
        ' gives LedgerCode=3f2504e0-4f89-11d3-9a0c-0305e82c3301, which holds only hex digits and
        ' hyphens.
        Dim params As String = String.Format("LedgerCode={0}", LedgerCode)
        Dim reply As ServerModelListReplyContext(Of ExamSessionModel)
        ' ConfigureAwait(False) resumes without the caller's synchronization context, so code
        ' after the await must not assume the calling thread.
        reply = Await GetListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionByLedgerCodeAsync", params, UseMaster).ConfigureAwait(False)
        Return reply
    End Function

#End Region

#Region "GetExamSessionByExamBoardAsync"

    Public Async Function GetExamSessionByExamBoardAsync(ByVal ExamBoard As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim params As String = String.Format("ExamBoard={0}", ExamBoard)
        Dim reply As ServerModelListReplyContext(Of ExamSessionModel)
        ' Exceptions from GetListAsync are not caught here and surface through the returned task.
        reply = Await GetListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionByExamBoardAsync", params, UseMaster).ConfigureAwait(False)
        Return reply
    End Function

#End Region

#Region "GetExamSessionByVATCodeAsync"

    Public Async Function GetExamSessionByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        ' The key and route are string literals, so renaming the method or its parameter leaves
        ' both unchanged.
        Dim params As String = String.Format("VATCode={0}", VATCode)
        Dim reply As ServerModelListReplyContext(Of ExamSessionModel)
        reply = Await GetListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionByVATCodeAsync", params, UseMaster).ConfigureAwait(False)
        Return reply
    End Function

#End Region

#Region "GetExamSessionByAdditionalInformationFormAsync"

    Public Async Function GetExamSessionByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim params As String = String.Format("AdditionalInformationForm={0}", AdditionalInformationForm)
        Dim reply As ServerModelListReplyContext(Of ExamSessionModel)
        reply = Await GetListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionByAdditionalInformationFormAsync", params, UseMaster).ConfigureAwait(False)
        Return reply
    End Function

#End Region

#Region "GetExamSessionByActivitySectionAsync"

    Public Async Function GetExamSessionByActivitySectionAsync(ByVal ActivitySection As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim params As String = String.Format("ActivitySection={0}", ActivitySection)
        Dim reply As ServerModelListReplyContext(Of ExamSessionModel)
        reply = Await GetListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionByActivitySectionAsync", params, UseMaster).ConfigureAwait(False)
        Return reply
    End Function

#End Region

#Region "GetExamSessionByActivityLevelAsync"

    Public Async Function GetExamSessionByActivityLevelAsync(ByVal ActivityLevel As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionModel))
        Dim params As String = String.Format("ActivityLevel={0}", ActivityLevel)
        Dim reply As ServerModelListReplyContext(Of ExamSessionModel)
        ' The reply is returned exactly as GetListAsync produced it, with no checks or changes
        ' here.
        reply = Await GetListAsync(Of ExamSessionModel)("ExamSession/GetExamSessionByActivityLevelAsync", params, UseMaster).ConfigureAwait(False)
        Return reply
    End Function

#End Region

End Class
