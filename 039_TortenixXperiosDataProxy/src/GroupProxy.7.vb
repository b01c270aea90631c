' Looks up groups by one Guid-valued column, and posts a request to process group member
' progression. Each lookup picks tblGroupMaster or tblGroup from UseMasterDatabase, builds a
' filter naming that table's column, and returns whatever GroupLookupAsync replies. The
' progression call sends a form-style payload through PostAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupProxy
    Inherits TortenixBaseProxy


    Public Async Function GroupLookupByLedgerCodeAsync(LedgerCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim DBLoc As String
        ' The table prefix follows UseMasterDatabase so the filter names the master or regular
        ' group table; every lookup below repeats this same choice.
        If Me.UseMasterDatabase Then
            DBLoc = "tblGroupMaster"
        Else
            DBLoc = "tblGroup"
        End If

        ' The Guid is interpolated in its default hyphenated form inside single quotes, so with
        ' UseMasterDatabase off the filter reads tblGroup.LedgerCode = '<guid>'.
        Return Await GroupLookupAsync($"{DBLoc}.LedgerCode = '{LedgerCode}'")
    End Function

    Public Async Function GroupLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim DBLoc As String
        If Me.UseMasterDatabase Then
            DBLoc = "tblGroupMaster"
        Else
            DBLoc = "tblGroup"
        End If

        Return Await GroupLookupAsync($"{DBLoc}.AdditionalInformationForm = '{AdditionalInformationForm}'")
    End Function

    Public Async Function GroupLookupByReportDisciplineAsync(ReportDiscipline As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim DBLoc As String
        If Me.UseMasterDatabase Then
            DBLoc = "tblGroupMaster"
        Else
            DBLoc = "tblGroup"
        End If

        Return Await GroupLookupAsync($"{DBLoc}.ReportDiscipline = '{ReportDiscipline}'")
    End Function

    Public Async Function GroupLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim DBLoc As String
        If Me.UseMasterDatabase Then
            DBLoc = "tblGroupMaster"
        Else
            DBLoc = "tblGroup"
        End If

        Return Await GroupLookupAsync($"{DBLoc}.ServiceType = '{ServiceType}'")
    End Function

    Public Async Function GroupLookupByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim DBLoc As String
        If Me.UseMasterDatabase Then
            DBLoc = "tblGroupMaster"
        Else
            DBLoc = "tblGroup"
        End If

        Return Await GroupLookupAsync($"{DBLoc}.TeacherID = '{TeacherID}'")
    End Function

    Public Async Function GroupLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim DBLoc As String
        If Me.UseMasterDatabase Then
            DBLoc = "tblGroupMaster"
        Else
            DBLoc = "tblGroup"
        End If

        Return Await GroupLookupAsync($"{DBLoc}.VATCode = '{VATCode}'")
    End Function

    Public Async Function ProcessGroupMemberProgressionAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
        ' The Boolean renders as True or False, giving &InTestMode=True or &InTestMode=False.
        Dim PostData = $"&InTestMode={InTestMode}"

        ' ConfigureAwait(False) lets the method resume without the caller's context; the
        ' endpoint's reply is returned unchanged.
        Return Await PostAsync("Group/ProcessGroupMemberProgression", PostData).ConfigureAwait(False)
    End Function

End Class
