' Builds filter clauses and query strings for tuition-applicant queries and passes them to lookup
' and list helpers. The three lookup methods choose a table name from UseMasterDatabase, build a
' filter on its columns, and hand it to TuitionApplicantLookupAsync. The last method sends
' UTC-formatted dates to a fixed action URL through GetModelListAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
  Inherits TortenixBaseProxy

  Public Async Function TuitionApplicantLookupByVATCodeAsync(ByVal VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
    Dim Table As String

    ' The same table name prefixes each column in the filter, so the filter follows the master or
    ' regular table.
    Table = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")

    ' A Guid formats as hex digits and hyphens, so it can be quoted without escaping.
    Return Await TuitionApplicantLookupAsync(String.Format("{0}.VATCode = '{1}'", Table, VATCode))

  End Function


  Public Async Function TuitionApplicantLookupByStatusAsync(ByVal Status As String) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
    Dim Table As String

    Table = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")

    ' A null Status becomes an empty string, and single quotes are doubled, so O'Neil becomes
    ' 'O''Neil'.
    Return Await TuitionApplicantLookupAsync(String.Format(Table & ".Status = '{0}'", If(Status, String.Empty).Replace("'", "''")))

  End Function

  Public Async Function TuitionApplicantLookupByPupilIDStatusAsync(ByVal PupilID As Guid, ByVal Status As String) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
    Dim Table As String

    Table = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")

    ' Both conditions must hold and use the same table prefix.
    Return Await TuitionApplicantLookupAsync(String.Format(Table & ".PupilID = '{0}' And " & Table & ".Status = '{1}'", PupilID, If(Status, String.Empty).Replace("'", "''")))

  End Function

  Public Async Function SelectInForceTeachersandLessonsAsync(ByVal Debtor As Guid,
                                                             ByVal AcademicYear As Guid,
                                                             ByVal FromDate As DateTime,
                                                             ByVal ToDate As DateTime) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectInForceTeachersandLessonsModel))

    Dim actionUrl As String
    Dim parameters As String

    ' Dates are converted to UTC first; the quoted separators keep culture settings from changing
    ' the format.
    parameters = String.Format("Debtor={0}&AcademicYear={1}&FromDate={2}&ToDate={3}",
                               Debtor,
                               AcademicYear,
                               FromDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"),
                               ToDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
    actionUrl = "TuitionApplicant/SelectInForceTeachersandLessons"

    ' ConfigureAwait(False) lets the continuation run without returning to the caller's context.
    Return Await GetModelListAsync(Of TuitionApplicant_SelectInForceTeachersandLessonsModel)(actionUrl, parameters).ConfigureAwait(False)

  End Function

End Class
