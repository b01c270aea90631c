' Finds tuition applicant records whose given foreign-key column equals a Guid, and fetches the
' hires associated with one applicant. Each lookup picks the master or regular table name from
' UseMasterDatabase, builds a filter of the form table.Column = 'guid' and hands it to
' TuitionApplicantLookupAsync. The hires call instead sends a query parameter to GetModelListAsync
' on the TuitionApplicant/SelectAssociatedHires route.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

    Public Async Function TuitionApplicantLookupByBursary2Async(Bursary2 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        ' The filter names its column through this table name, so it follows UseMasterDatabase as
        ' read at call time; with True, the filter reads tblTuitionApplicantMaster.Bursary2 =
        ' '<guid>', where the Guid appears in its hyphenated 36-character form.
        Dim TABLENAME = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        Return Await TuitionApplicantLookupAsync($"{TABLENAME}.Bursary2 = '{Bursary2}'")

    End Function

    Public Async Function TuitionApplicantLookupByVenueContactIDAsync(VenueContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim TABLENAME = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        Return Await TuitionApplicantLookupAsync($"{TABLENAME}.VenueContactID = '{VenueContactID}'")

    End Function


    Public Async Function SelectAssociatedHiresAsync(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectAssociatedHiresModel))
        ' Unlike the lookups, the Guid goes in unquoted as a name=value pair, and no table name is
        ' involved.
        Dim queryparam = $"TuitionApplicant={TuitionApplicant}"
        ' ConfigureAwait(False) lets this continuation resume off the caller's context; the lookup
        ' methods await without it.
        Return Await GetModelListAsync(Of TuitionApplicant_SelectAssociatedHiresModel)(
            "TuitionApplicant/SelectAssociatedHires",
        queryparam).ConfigureAwait(False)
    End Function


    Public Async Function TuitionApplicantLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim TABLENAME = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        Return Await TuitionApplicantLookupAsync($"{TABLENAME}.Debtor = '{Debtor}'")
    End Function


    Public Async Function TuitionApplicantLookupByDiscountCodeIDAsync(DiscountCodeID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim TABLENAME = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        Return Await TuitionApplicantLookupAsync($"{TABLENAME}.DiscountCodeID = '{DiscountCodeID}'")
    End Function


    Public Async Function TuitionApplicantLookupByTerm1InvoiceLineIDAsync(Term1InvoiceLineID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim TABLENAME = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        Return Await TuitionApplicantLookupAsync($"{TABLENAME}.Term1InvoiceLineID = '{Term1InvoiceLineID}'")
    End Function


    ''' <summary>
    ''' Gender is matched as a Guid key in the same way as the other columns.
    ''' </summary>
    Public Async Function TuitionApplicantLookupByGenderAsync(Gender As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim TABLENAME = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
        Return Await TuitionApplicantLookupAsync($"{TABLENAME}.Gender = '{Gender}'")
    End Function

End Class
