' Each method asks the server for a list of TuitionApplicantModel records filtered by one field.
' It builds a single "Name=value" query fragment and hands it, with a fixed endpoint path, to the
' inherited GetModelListAsync, returning that reply unchanged. No state is shared, so calls can be
' made in any order.
Imports System.Data.Common
#If SQLITE_SUPPORT Then
Imports System.Data.SQLite
#Else
Imports Microsoft.Data.Sqlite
#End If
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Newtonsoft.Json
Imports System.Net.ServicePoint
Imports System.IO.Compression
Imports System

Partial Public Class TuitionApplicantProxy : Inherits TortenixBaseProxy
''' <summary>
''' A Guid is interpolated in its default hyphenated form, which holds only hex digits and hyphens,
''' so it needs no URL escaping.
''' </summary>
Public Async Function GetTuitionApplicantModelListBySubjectAsync(Subject As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim additionalParams As String
    additionalParams = $"Subject={Subject}"
    ' ConfigureAwait(False) lets the continuation run without returning to the caller's
    ' synchronization context.
    Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListBySubject", additionalParams).ConfigureAwait(False)
End Function
Public Async Function GetTuitionApplicantModelListBySubsidyAsync(Subsidy As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim additionalParams As String
    additionalParams = $"Subsidy={Subsidy}"
    Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListBySubsidy", additionalParams).ConfigureAwait(False)
End Function
''' <summary>
''' Same pattern as the other Guid filters; only the parameter name and endpoint path differ.
''' </summary>
Public Async Function GetTuitionApplicantModelListByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim additionalParams As String
    additionalParams = $"TeacherID={TeacherID}"
    Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByTeacherID", additionalParams).ConfigureAwait(False)
End Function
Public Async Function GetTuitionApplicantModelListByProgressedFromAsync(ProgressedFrom As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim additionalParams As String
    additionalParams = $"ProgressedFrom={ProgressedFrom}"
    Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByProgressedFrom", additionalParams).ConfigureAwait(False)
End Function
''' <summary>
''' The parameter name must match the endpoint's spelling exactly, so keep "TransferedFrom" as
''' written.
''' </summary>
Public Async Function GetTuitionApplicantModelListByTransferedFromAsync(TransferedFrom As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim additionalParams As String
    additionalParams = $"TransferedFrom={TransferedFrom}"
    Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByTransferedFrom", additionalParams).ConfigureAwait(False)
End Function
Public Async Function GetTuitionApplicantModelListByVATCodeAsync(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim additionalParams As String
    additionalParams = $"VATCode={VATCode}"
    Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByVATCode", additionalParams).ConfigureAwait(False)
End Function
''' <summary>
''' Status is the only free-text filter, so it alone is escaped below.
''' </summary>
Public Async Function GetTuitionApplicantModelListByStatusAsync(Status As String) As Task(Of ServerModelListReplyContext(Of TuitionApplicantModel))
    Dim additionalParams As String
    ' Status is URL-encoded. If Status is Nothing, the query carries "Status=" with an empty
    ' value.
    additionalParams = $"Status={Uri.EscapeDataString(If(Status, String.Empty))}"
    Return Await GetModelListAsync(Of TuitionApplicantModel)("TuitionApplicant/GetTuitionApplicantModelListByStatus", additionalParams).ConfigureAwait(False)
End Function
End Class
