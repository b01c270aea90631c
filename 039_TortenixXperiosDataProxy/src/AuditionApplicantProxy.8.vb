' Seven asynchronous lookups each narrow audition applicants to the rows whose given Guid column
' equals the argument. Every method builds a filter of the form table.column = 'guid' and hands it
' to AuditionApplicantLookupAsync, returning that call's reply unchanged. The table prefix follows
' UseMasterDatabase as read at call time, so toggling it between calls switches which table the
' filter names.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy

    Public Async Function AuditionApplicantLookupByInterestSourceAsync(InterestSource As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        ' The column is qualified with whichever table is active, so the filter names
        ' tblAuditionApplicantMaster when UseMasterDatabase is True and tblAuditionApplicant
        ' otherwise.
        Dim lprcTableName As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        ' The Guid is interpolated with its default ToString, lowercase hyphenated, so with
        ' UseMasterDatabase True the filter reads tblAuditionApplicantMaster.InterestSource =
        ' '0f8fad5b-d9cb-469f-a165-70867728950e'.
        Return Await AuditionApplicantLookupAsync($"{lprcTableName}.InterestSource = '{InterestSource}'")
    End Function


    ''' <summary>
    ''' Same pattern, filtering on LeaveReason.
    ''' </summary>
    Public Async Function AuditionApplicantLookupByLeaveReasonAsync(LeaveReason As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        Dim lprcTableName As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await AuditionApplicantLookupAsync($"{lprcTableName}.LeaveReason = '{LeaveReason}'")
    End Function


    ''' <summary>
    ''' Same pattern, filtering on AdditionalInformationForm.
    ''' </summary>
    Public Async Function AuditionApplicantLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        Dim lprcTableName As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await AuditionApplicantLookupAsync($"{lprcTableName}.AdditionalInformationForm = '{AdditionalInformationForm}'")
    End Function


    ''' <summary>
    ''' Same pattern, filtering on PupilID.
    ''' </summary>
    Public Async Function AuditionApplicantLookupByPupilIDAsync(PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        Dim lprcTableName As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await AuditionApplicantLookupAsync($"{lprcTableName}.PupilID = '{PupilID}'")
    End Function


    ''' <summary>
    ''' Same pattern, filtering on Remission.
    ''' </summary>
    Public Async Function AuditionApplicantLookupByRemissionAsync(Remission As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        Dim lprcTableName As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await AuditionApplicantLookupAsync($"{lprcTableName}.Remission = '{Remission}'")
    End Function


    ''' <summary>
    ''' Same pattern, filtering on Subsidy.
    ''' </summary>
    Public Async Function AuditionApplicantLookupBySubsidyAsync(Subsidy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        Dim lprcTableName As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await AuditionApplicantLookupAsync($"{lprcTableName}.Subsidy = '{Subsidy}'")
    End Function


    ''' <summary>
    ''' Same pattern, filtering on VATCode.
    ''' </summary>
    Public Async Function AuditionApplicantLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))
        Dim lprcTableName As String = If(UseMasterDatabase, "tblAuditionApplicantMaster", "tblAuditionApplicant")
        Return Await AuditionApplicantLookupAsync($"{lprcTableName}.VATCode = '{VATCode}'")
    End Function

End Class
