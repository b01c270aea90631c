' Both methods turn their Guid and date arguments into a query string and hand it, with a fixed
' route, to the inherited GetModelListAsync, which returns the server's list reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Asks the server for the group members matching one ProgressedFrom value.
    ''' </summary>
    Public Async Function GetGroupMemberModelListByProgressedFromAsync(ByVal ProgressedFrom As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        ' Interpolating a Guid writes its default hyphenated form.
        Dim parameter As String = $"ProgressedFrom={ProgressedFrom}"
        Dim routeName As String = "GroupMember/GetGroupMemberModelListByProgressedFrom"

        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await GetModelListAsync(Of GroupMemberModel)(routeName, parameter).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The server's fee calculation for a group membership: one model per term. StartDate uses the same UTC
    ''' millisecond format as TuitionApplicantProxy.FeeCalculationAsync.
    ''' </summary>
    Public Async Function FeeCalculationAsync(AcademicYear As Guid, AcademicYearTerm As Guid, StartDate As Date, ActivityRate As Guid,
                                              Subsidy As Guid, Remission As Guid, DiscountCodeID As Guid, GroupMemberID As Guid, Debtor As Guid,
                                              GroupID As Guid, PupilID As Guid, VATCode As Guid, ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of GroupMember_FeeCalculationModel))
        ' Placeholders 0 to 12 must stay in the same order as the arguments after the format
        ' string. The quoted separators keep the date text independent of culture, and a date with
        ' unspecified Kind is treated as local before the UTC conversion.
        Dim QueryString As String = String.Format("AcademicYear={0}&AcademicYearTerm={1}&StartDate={2}&ActivityRate={3}&Subsidy={4}&Remission={5}&DiscountCodeID={6}&GroupMemberID={7}&Debtor={8}&GroupID={9}&PupilID={10}&VATCode={11}&ServiceType={12}",
                                        AcademicYear, AcademicYearTerm, StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"),
                                        ActivityRate, Subsidy, Remission, DiscountCodeID, GroupMemberID, Debtor, GroupID, PupilID, VATCode, ServiceType)
        Return Await GetModelListAsync(Of GroupMember_FeeCalculationModel)("GroupMember/FeeCalculation", QueryString).ConfigureAwait(False)
    End Function

End Class
