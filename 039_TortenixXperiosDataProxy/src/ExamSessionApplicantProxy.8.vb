' Each public lookup turns one Guid into a single-column equality condition and passes it to the
' shared ExamSessionApplicantLookupAsync, returning that call's reply unchanged. The
' UseMasterDatabase flag chooses which applicant table name qualifies the column. The flag is read
' on every call, so changing it affects later lookups.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

#Region "Lookup"
    ''' <summary>
    ''' 根据考试场次识别ID，查找所有报名学生
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByExamSessionAsync(ByVal ExamSession As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))
        ' True gives tblExamSessionApplicantMaster and False gives tblExamSessionApplicant; the
        ' chosen name prefixes the column in the condition text.
        Dim tableName As String = If(UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")

        ' With the flag True, the condition is tblExamSessionApplicantMaster.ExamSession =
        ' '<guid>', where the Guid is written in its default hyphenated 36-character form inside
        ' single quotes.
        Return Await ExamSessionApplicantLookupAsync($"{tableName}.ExamSession = '{ExamSession}'")
    End Function

    ''' <summary>
    ''' 根据考试年级识别ID，查找所有报名学生
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByExamSessionGradeAsync(ByVal ExamSessionGrade As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim tableName As String = If(UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")

        ' Same condition shape as the session lookup, but on the ExamSessionGrade column.
        Return Await ExamSessionApplicantLookupAsync($"{tableName}.ExamSessionGrade = '{ExamSessionGrade}'")
    End Function

    ''' <summary>
    ''' 根据考试时间段识别ID，查找所有报名学生
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByExamSessionTimeSlotAsync(ByVal ExamSessionTimeSlot As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim tableName As String = If(UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")

        ' Filters on the ExamSessionTimeSlot column of whichever table the flag selected.
        Return Await ExamSessionApplicantLookupAsync($"{tableName}.ExamSessionTimeSlot = '{ExamSessionTimeSlot}'")
    End Function

    ''' <summary>
    ''' 根据兴趣来源识别ID，查找所有报名学生
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByInterestSourceAsync(ByVal InterestSource As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim tableName As String = If(UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")

        ' Filters on InterestSource; the Guid is quoted the same way as in the other lookups.
        Return Await ExamSessionApplicantLookupAsync($"{tableName}.InterestSource = '{InterestSource}'")
    End Function

    ''' <summary>
    ''' 根据休学原因识别ID，查找所有报名学生
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByLeaveReasonAsync(ByVal LeaveReason As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim tableName As String = If(UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")

        ' Filters on the LeaveReason column.
        Return Await ExamSessionApplicantLookupAsync($"{tableName}.LeaveReason = '{LeaveReason}'")
    End Function

    ''' <summary>
    ''' 根据附加信息表识别ID，查找所有报名学生
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim tableName As String = If(UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")

        ' Filters on the AdditionalInformationForm column.
        Return Await ExamSessionApplicantLookupAsync($"{tableName}.AdditionalInformationForm = '{AdditionalInformationForm}'")
    End Function

    ''' <summary>
    ''' 根据学生识别ID，查找所有报名学生
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByPupilIDAsync(ByVal PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim tableName As String = If(UseMasterDatabase, "tblExamSessionApplicantMaster", "tblExamSessionApplicant")

        ' Filters on PupilID, so the reply holds the rows whose PupilID equals this Guid.
        Return Await ExamSessionApplicantLookupAsync($"{tableName}.PupilID = '{PupilID}'")
    End Function

#End Region


End Class
