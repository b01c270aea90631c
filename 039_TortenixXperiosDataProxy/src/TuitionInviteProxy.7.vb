' Builds filters and REST query strings for tuition invites and passes them to helper methods.
' Each lookup picks the master or regular table from UseMasterDatabase. It then formats a filter
' of the form table.Column = 'guid' and awaits TuitionInviteLookupAsync with it. The two Get
' methods instead encode their arguments as a query string and call GetModelListAsync or
' GetModelAsync with a fixed route.
Imports System.Runtime.CompilerServices

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteProxy
    Inherits TortenixBaseProxy

    Public Async Function TuitionInviteLookupByResourceGroupAsync(ByVal ResourceGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        ' The column is qualified with the chosen table name, so when UseMasterDatabase is True
        ' the filter reads tblTuitionInviteMaster.ResourceGroup = 'guid'.
        Dim TargetTable As String = If(UseMasterDatabase, "tblTuitionInviteMaster", "tblTuitionInvite")
        ' A Guid formats in its hyphenated 36-character form, so the quoted value holds only hex
        ' digits and hyphens.
        Return Await TuitionInviteLookupAsync(String.Format("{0}.ResourceGroup = '{1}'", TargetTable, ResourceGroup))
    End Function

    Public Async Function TuitionInviteLookupBySubjectAsync(ByVal Subject As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        Dim TargetTable As String = If(UseMasterDatabase, "tblTuitionInviteMaster", "tblTuitionInvite")
        Return Await TuitionInviteLookupAsync(String.Format("{0}.Subject = '{1}'", TargetTable, Subject))
    End Function

    Public Async Function TuitionInviteLookupByTuitionSubsidyAsync(ByVal TuitionSubsidy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        Dim TargetTable As String = If(UseMasterDatabase, "tblTuitionInviteMaster", "tblTuitionInvite")
        Return Await TuitionInviteLookupAsync(String.Format("{0}.TuitionSubsidy = '{1}'", TargetTable, TuitionSubsidy))
    End Function

    Public Async Function TuitionInviteLookupByHireSubsidyAsync(ByVal HireSubsidy As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        Dim TargetTable As String = If(UseMasterDatabase, "tblTuitionInviteMaster", "tblTuitionInvite")
        Return Await TuitionInviteLookupAsync(String.Format("{0}.HireSubsidy = '{1}'", TargetTable, HireSubsidy))
    End Function

    Public Async Function TuitionInviteLookupByTuitionApplicantAsync(ByVal TuitionApplicant As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        Dim TargetTable As String = If(UseMasterDatabase, "tblTuitionInviteMaster", "tblTuitionInvite")
        Return Await TuitionInviteLookupAsync(String.Format("{0}.TuitionApplicant = '{1}'", TargetTable, TuitionApplicant))
    End Function

    Public Async Function GetTuitionInviteModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        ' Booleans format as True or False, so the defaults give
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim QueryParams As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        ' ConfigureAwait(False) lets the rest of the method run without returning to the captured
        ' synchronization context.
        Return Await GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelList", QueryParams).ConfigureAwait(False)
    End Function

    Public Async Function GetTuitionInviteModelAsync(ByVal TuitionInvite As Guid) As Task(Of ServerModelReplyContext(Of TuitionInviteModel))
        ' For example, this gives TuitionInvite=hyphenated-guid; unlike the list call, the route
        ' is the bare TuitionInvite path.
        Dim QueryParams As String = String.Format("TuitionInvite={0}", TuitionInvite)

        Return Await GetModelAsync(Of TuitionInviteModel)("TuitionInvite", QueryParams).ConfigureAwait(False)
    End Function
End Class
