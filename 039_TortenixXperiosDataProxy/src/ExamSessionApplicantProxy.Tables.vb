Partial Public Class ExamSessionApplicantProxy

    ' The local cache table names that Proxy.ExamSessionApplicant.vb takes with NameOf.
    Private Const tblExamSessionApplicant As String = "tblExamSessionApplicant"
    Private Const tblExamSessionApplicantMaster As String = "tblExamSessionApplicantMaster"

End Class
