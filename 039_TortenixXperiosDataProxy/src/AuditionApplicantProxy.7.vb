' Finds audition applicant lookup rows that hold one given Guid in one chosen column. Each method
' picks the table name from UseMasterDatabase, builds an equality filter on its own column, and
' passes that text to AuditionApplicantLookupAsync, returning its reply unchanged.
' UseMasterDatabase is read on each call, so it must be set before a lookup is made.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy

    Public Async Function AuditionApplicantLookupByAuditionAsync(Audition As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        ' The table prefix qualifies the column, so the filter names the same table that the
        ' setting selects.
        Dim strTabname As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        ' The Guid is inserted in its default hyphenated 36-character form inside single quotes;
        ' with UseMasterDatabase True the filter reads tblAuditionApplicantMaster.Audition =
        ' '<guid>'.
        Return Await AuditionApplicantLookupAsync($"{strTabname}.Audition = '{Audition}'")
    End Function

    Public Async Function AuditionApplicantLookupByBookerAsync(Booker As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        Dim strTabname As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await AuditionApplicantLookupAsync($"{strTabname}.Booker = '{Booker}'")
    End Function

    ''' <summary>
    ''' Bursary1 and Bursary2 are separate columns, so a row found through one is found through the
    ''' other only if both hold the same Guid.
    ''' </summary>
    Public Async Function AuditionApplicantLookupByBursary1Async(Bursary1 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        Dim strTabname As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await AuditionApplicantLookupAsync($"{strTabname}.Bursary1 = '{Bursary1}'")
    End Function

    Public Async Function AuditionApplicantLookupByBursary2Async(Bursary2 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        Dim strTabname As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await AuditionApplicantLookupAsync($"{strTabname}.Bursary2 = '{Bursary2}'")
    End Function

    Public Async Function AuditionApplicantLookupByDebtorAsync(Debtor As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        Dim strTabname As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await AuditionApplicantLookupAsync($"{strTabname}.Debtor = '{Debtor}'")
    End Function

    Public Async Function AuditionApplicantLookupByDiscountCodeIDAsync(DiscountCodeID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        Dim strTabname As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await AuditionApplicantLookupAsync($"{strTabname}.DiscountCodeID = '{DiscountCodeID}'")
    End Function

    ''' <summary>
    ''' Each of these methods differs only in the column named in the filter, so a lookup on a new
    ''' column follows the same two-line pattern.
    ''' </summary>
    Public Async Function AuditionApplicantLookupByInvoiceTransIDAsync(InvoiceTransID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        Dim strTabname As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await AuditionApplicantLookupAsync($"{strTabname}.InvoiceTransID = '{InvoiceTransID}'")
    End Function

End Class
