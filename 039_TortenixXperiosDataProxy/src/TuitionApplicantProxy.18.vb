' Six lookup methods each choose the master or regular applicant table from UseMasterDatabase,
' build a filter clause that compares one Guid column to the argument, and pass that clause to
' TuitionApplicantLookupAsync. SelectByDebtorAcademicYearAsync instead sends two Guids as a query
' string to a fixed API path through GetModelListAsync.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text.Json

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

    Public Async Function TuitionApplicantLookupByHireIDAsync(HireID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        ' The table name is read on every call, so changing UseMasterDatabase between calls
        ' changes which table the column is qualified with. For example, with UseMasterDatabase
        ' True the clause reads tblTuitionApplicantMaster.HireID = '…'.
        Dim tblName As String = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")

        ' String.Format writes the Guid in its default hyphenated 36-character form, and the
        ' single quotes make it a quoted literal in the clause.
        Return Await Me.TuitionApplicantLookupAsync(String.Format("{0}.HireID = '{1}'", tblName, HireID))
    End Function

    Public Async Function TuitionApplicantLookupByInterestSourceAsync(InterestSource As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim tblName As String = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")

        Return Await Me.TuitionApplicantLookupAsync(String.Format("{0}.InterestSource = '{1}'", tblName, InterestSource))
    End Function

    Public Async Function TuitionApplicantLookupByLeaveReasonAsync(LeaveReason As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim tblName As String = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")

        Return Await Me.TuitionApplicantLookupAsync(String.Format("{0}.LeaveReason = '{1}'", tblName, LeaveReason))
    End Function

    Public Async Function TuitionApplicantLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim tblName As String = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")

        Return Await Me.TuitionApplicantLookupAsync(String.Format("{0}.AdditionalInformationForm = '{1}'", tblName, AdditionalInformationForm))
    End Function

    Public Async Function TuitionApplicantLookupByProspectusItemAsync(ProspectusItem As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim tblName As String = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")

        Return Await Me.TuitionApplicantLookupAsync(String.Format("{0}.ProspectusItem = '{1}'", tblName, ProspectusItem))
    End Function

    Public Async Function TuitionApplicantLookupByPupilIDAsync(PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim tblName As String = If(Me.UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")

        Return Await Me.TuitionApplicantLookupAsync(String.Format("{0}.PupilID = '{1}'", tblName, PupilID))
    End Function

    ''' <summary>
    ''' Returns full select models rather than the LK lookup models that the methods above return.
    ''' </summary>
    Public Async Function SelectByDebtorAcademicYearAsync(Debtor As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectByDebtorAcademicYearModel))
        Dim escapedApiMethodPath As String
        escapedApiMethodPath = "TuitionApplicant/SelectByDebtorAcademicYear"

        Dim escapedQueryString As String
        ' The default Guid text holds only hex digits and hyphens, so both values go into the
        ' query string without further escaping.
        escapedQueryString = String.Format("Debtor={0}&AcademicYear={1}", Debtor, AcademicYear)

        ' ConfigureAwait(False) lets the code after this await continue off the caller's
        ' synchronization context, unlike the awaits in the lookup methods.
        Return Await Me.GetModelListAsync(Of TuitionApplicant_SelectByDebtorAcademicYearModel)(escapedApiMethodPath, escapedQueryString).ConfigureAwait(False)
    End Function

End Class
