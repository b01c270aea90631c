' Looks up tuition applicant records by building a filter string on one column and passing it to
' TuitionApplicantLookupAsync, which runs the actual lookup. Each method first picks the table
' name from UseMasterDatabase so the filter's column prefix names the table variant in use. The
' single-item method turns the list reply into one model or copies its error.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
Inherits TortenixBaseProxy

#Region " TuitionApplicant Lookup Methods "

    Public Async Function TuitionApplicantLookupItemAsync(ByVal TuitionApplicant As Guid) As Task(Of ServerLKModelReplyContext(Of LKTuitionApplicantModel))

        Dim retval As New ServerLKModelReplyContext(Of LKTuitionApplicantModel)

        ' With UseMasterDatabase true the filter reads "tblTuitionApplicantMaster.TuitionApplicant
        ' = '<guid>'", otherwise the prefix is tblTuitionApplicant.
        Dim TableName As String = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")

        Dim locrepl = Await TuitionApplicantLookupAsync(String.Format(TableName & ".TuitionApplicant = '{0}'", TuitionApplicant))

        If locrepl.Success Then
            ' FirstOrDefault leaves Model as Nothing when no row matches, so a successful reply
            ' may hold no model; if several rows match, only the first is kept.
            retval.Model = locrepl.ModelList.FirstOrDefault
        Else
            ' On failure the list reply's ErrorContext is carried over and Model stays unset.
            retval.SetError(locrepl.ErrorContext, "")
        End If

        Return retval
    End Function

    Public Async Function TuitionApplicantLookupByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim TableName As String = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        ' The table goes into {0} and the Guid's text form into {1} inside quotes; the other By
        ' methods differ only in the column name.
        Return Await TuitionApplicantLookupAsync(String.Format("{0}.AcademicYear = '{1}'", TableName, AcademicYear))
    End Function

    Public Async Function TuitionApplicantLookupByActivityAsync(ByVal Activity As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim TableName As String = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        Return Await TuitionApplicantLookupAsync(String.Format("{0}.Activity = '{1}'", TableName, Activity))
    End Function

    Public Async Function TuitionApplicantLookupByActivityPlanAsync(ByVal ActivityPlan As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim TableName As String = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        Return Await TuitionApplicantLookupAsync(String.Format("{0}.ActivityPlan = '{1}'", TableName, ActivityPlan))
    End Function

    Public Async Function TuitionApplicantLookupByActivityRateAsync(ByVal ActivityRate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim TableName As String = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        Return Await TuitionApplicantLookupAsync(String.Format("{0}.ActivityRate = '{1}'", TableName, ActivityRate))
    End Function

    Public Async Function TuitionApplicantLookupByBookerAsync(ByVal Booker As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim TableName As String = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        Return Await TuitionApplicantLookupAsync(String.Format("{0}.Booker = '{1}'", TableName, Booker))
    End Function

    Public Async Function TuitionApplicantLookupByBursary1Async(ByVal Bursary1 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim TableName As String = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        Return Await TuitionApplicantLookupAsync(String.Format("{0}.Bursary1 = '{1}'", TableName, Bursary1))
    End Function

#End Region

End Class
