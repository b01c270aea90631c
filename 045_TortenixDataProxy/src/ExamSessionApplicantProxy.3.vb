' Fetches lists of exam session applicants, each method filtering on one Guid key: VAT code, first
' or second bursary, exam centre, exam board grade or booker. Every method builds a single
' "Key=value" parameter string and passes it, with a fixed "ExamSessionApplicant/..." route and
' the UseMaster flag, to the inherited GetListAsync. The list reply comes back unchanged. The
' methods share no state and can be called in any order.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' 根据VAT代码获取考生数据
    ''' </summary>
    Public Async Function GetExamSessionApplicantByVATCodeAsync(VATCode As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim Parameter As String
        ' String.Format renders the Guid in its default "D" form, 32 hex digits in five
        ' hyphen-separated groups, 36 characters in all. Those characters need no escaping inside
        ' the parameter string.
        Parameter = String.Format("VATCode={0}", VATCode)
        ' ConfigureAwait(False) lets the rest of the method resume without the caller's
        ' synchronization context. UseMaster is forwarded as given and defaults to False.
        Return Await Me.GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByVATCodeAsync", Parameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 获取指定第一项助学金的考生数据
    ''' </summary>
    Public Async Function GetExamSessionApplicantByBursary1Async(Bursary1 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim Parameter As String
        ' The same pattern with the key "Bursary1". Only this key and the route set it apart from
        ' the Bursary2 lookup below.
        Parameter = String.Format("Bursary1={0}", Bursary1)
        Return Await Me.GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByBursary1Async", Parameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 获取指定第二项助学金的考生数据
    ''' </summary>
    Public Async Function GetExamSessionApplicantByBursary2Async(Bursary2 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim Parameter As String
        ' The key here is "Bursary2", paired with the route below.
        Parameter = String.Format("Bursary2={0}", Bursary2)
        Return Await Me.GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByBursary2Async", Parameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 筛选指定考点的考生数据
    ''' </summary>
    ''' <param name="ExamCentre">考点的唯一标志码</param>
    ''' <returns>返回考生数据列表</returns>
    Public Async Function GetExamSessionApplicantByExamCentreAsync(ExamCentre As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim Parameter As String
        ' The exam centre Guid goes under the key "ExamCentre".
        Parameter = String.Format("ExamCentre={0}", ExamCentre)
        Return Await Me.GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByExamCentreAsync", Parameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 筛选指定考试级别的考生数据
    ''' </summary>
    ''' <param name="ExamBoardGrade">考试级别的唯一标志码</param>
    ''' <returns>返回考生数据列表</returns>
    Public Async Function GetExamSessionApplicantByExamBoardGradeAsync(ExamBoardGrade As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim Parameter As String
        ' The grade Guid is sent under the key "ExamBoardGrade".
        Parameter = String.Format("ExamBoardGrade={0}", ExamBoardGrade)
        Return Await Me.GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByExamBoardGradeAsync", Parameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 筛选指定报名人的考生数据
    ''' </summary>
    ''' <param name="Booker">报名人的唯一标志码</param>
    ''' <returns>返回考生数据列表</returns>
    Public Async Function GetExamSessionApplicantByBookerAsync(Booker As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
        Dim Parameter As String
        ' The booker Guid is sent under the key "Booker".
        Parameter = String.Format("Booker={0}", Booker)
        ' The last segment of each route repeats the name of the method that calls it.
        Return Await Me.GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByBookerAsync", Parameter, UseMaster).ConfigureAwait(False)
    End Function

End Class
