Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Looks up invites and contracts with a reference to the ActivityPlanYear.
    ''' </summary>
    Public Async Function TuitionInviteLookupByActivityPlanYearAsync(ByVal ActivityPlanYear As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        ' The table is picked again on every call from UseMasterDatabase, so changing that flag
        ' between calls changes which table later lookups filter on.
        Dim Table = If(Me.UseMasterDatabase, "tblTuitionInviteMaster", "tblTuitionInvite")
        ' Interpolation writes the Guid in its default "D" form: 36 lowercase hex characters in
        ' five groups split by hyphens, such as 8-4-4-4-12. The single quotes make it a SQL text
        ' literal, so the column is compared against text.
        Dim WhereClause As String = $"{Table}.ActivityPlanYear = '{ActivityPlanYear}'"
        ' The filter is passed on as raw SQL text, and the column is qualified with the chosen
        ' table name.
        Return Await TuitionInviteLookupAsync(WhereClause)
    End Function
    ''' <summary>
    ''' Looks up invites and contracts with a reference to the TuitionActivityRate.
    ''' </summary>
    Public Async Function TuitionInviteLookupByTuitionActivityRateAsync(ByVal TuitionActivityRate As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        ' Same pattern as the ActivityPlanYear lookup. Only the column differs, and any new lookup
        ' by reference should keep the same table choice and quoting.
        Dim Table = If(Me.UseMasterDatabase, "tblTuitionInviteMaster", "tblTuitionInvite")
        Dim WhereClause As String = $"{Table}.TuitionActivityRate = '{TuitionActivityRate}'"
        Return Await TuitionInviteLookupAsync(WhereClause)
    End Function
    ''' <summary>
    ''' Looks up invites and contracts with a reference to the HireActivityRate.
    ''' </summary>
    Public Async Function TuitionInviteLookupByHireActivityRateAsync(ByVal HireActivityRate As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        Dim Table = If(Me.UseMasterDatabase, "tblTuitionInviteMaster", "tblTuitionInvite")
        Dim WhereClause As String = $"{Table}.HireActivityRate = '{HireActivityRate}'"
        Return Await TuitionInviteLookupAsync(WhereClause)
    End Function
    ''' <summary>
    ''' Looks up invites and contracts associated with a possible debtor.
    ''' </summary>
    Public Async Function TuitionInviteLookupByDebtorAsync(ByVal Debtor As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        Dim Table = If(Me.UseMasterDatabase, "tblTuitionInviteMaster", "tblTuitionInvite")
        Dim WhereClause As String = $"{Table}.Debtor = '{Debtor}'"
        Return Await TuitionInviteLookupAsync(WhereClause)
    End Function
    ''' <summary>
    ''' Looks up invites and contracts associated with a possible pupil.
    ''' </summary>
    Public Async Function TuitionInviteLookupByPupilIDAsync(ByVal PupilID As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        Dim Table = If(Me.UseMasterDatabase, "tblTuitionInviteMaster", "tblTuitionInvite")
        Dim WhereClause As String = $"{Table}.PupilID = '{PupilID}'"
        Return Await TuitionInviteLookupAsync(WhereClause)
    End Function
    ''' <summary>
    ''' Looks up invites and contracts associated with a possible TuitionRemission.
    ''' </summary>
    Public Async Function TuitionInviteLookupByTuitionRemissionAsync(ByVal TuitionRemission As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        Dim Table = If(Me.UseMasterDatabase, "tblTuitionInviteMaster", "tblTuitionInvite")
        Dim WhereClause As String = $"{Table}.TuitionRemission = '{TuitionRemission}'"
        Return Await TuitionInviteLookupAsync(WhereClause)
    End Function
    ''' <summary>
    ''' Looks up invites and contracts associated with a possible HireRemission.
    ''' </summary>
    Public Async Function TuitionInviteLookupByHireRemissionAsync(ByVal HireRemission As System.Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        Dim Table = If(Me.UseMasterDatabase, "tblTuitionInviteMaster", "tblTuitionInvite")
        Dim WhereClause As String = $"{Table}.HireRemission = '{HireRemission}'"
        Return Await TuitionInviteLookupAsync(WhereClause)
    End Function
End Class
