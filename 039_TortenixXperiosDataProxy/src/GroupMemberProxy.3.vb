' Fetches lists of group-member records from the server, either by one linked key or by a group
' and an academic year, through the base proxy's GetModelListAsync. Each method turns its Guid
' arguments into a "Name=value" text and pairs it with a "GroupMember/..." route whose last
' segment is the method name without "Async". It then returns the awaited reply context unchanged.
' No fields are touched here, so calls need no set order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    Public Async Function GetGroupMemberModelListByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        ' Guid.ToString uses the default "D" format, 36 characters with hyphens, so the argument
        ' reads "Debtor=" plus that text. The discount-code and term
        ' lookups follow the same pattern.
        Dim args As String = $"Debtor={Debtor.ToString}"

        ' ConfigureAwait(False) lets the continuation run off the caller's synchronization
        ' context, which is harmless because nothing after the await needs that context.
        Return Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByDebtor", args).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The argument name, the route segment and the parameter name all read "DiscountCodeID", and
    ''' changing one without the others breaks the match.
    ''' </summary>
    Public Async Function GetGroupMemberModelListByDiscountCodeIDAsync(DiscountCodeID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim args As String = $"DiscountCodeID={DiscountCodeID.ToString}"

        Return Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByDiscountCodeID", args).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' The four term lookups differ only in the digit in the parameter name and the route, so a
    ''' change to one usually belongs in all four.
    ''' </summary>
    Public Async Function GetGroupMemberModelListByTerm1InvoiceLineIDAsync(Term1InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim args As String = $"Term1InvoiceLineID={Term1InvoiceLineID.ToString}"

        Return Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByTerm1InvoiceLineID", args).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' AcademicYear narrows the group's attendees to one year, and both Guids must be given.
    ''' </summary>
    Public Async Function SelectAttendeesByGroupIDAsync(GroupID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of GroupMember_SelectAttendeesByGroupIDModel))

        ' Unlike the single-key lookups, two keys are joined here with "&". Keep each method's
        ' own layout, as the string goes to GetModelListAsync as built.
        Dim args As String = $"GroupID={GroupID.ToString}&AcademicYear={AcademicYear.ToString}"

        ' The type argument sets the element type of the reply, so this list holds
        ' GroupMember_SelectAttendeesByGroupIDModel items rather than GroupMemberModel.
        Return Await GetModelListAsync(Of GroupMember_SelectAttendeesByGroupIDModel)("GroupMember/SelectAttendeesByGroupID", args).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Same pattern as the Term1 lookup, with Term2 in both the argument name and the route.
    ''' </summary>
    Public Async Function GetGroupMemberModelListByTerm2InvoiceLineIDAsync(Term2InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim args As String = $"Term2InvoiceLineID={Term2InvoiceLineID.ToString}"

        Return Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByTerm2InvoiceLineID", args).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Term3 version of the same lookup.
    ''' </summary>
    Public Async Function GetGroupMemberModelListByTerm3InvoiceLineIDAsync(Term3InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim args As String = $"Term3InvoiceLineID={Term3InvoiceLineID.ToString}"

        Return Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByTerm3InvoiceLineID", args).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Term4 version, the last of the four term lookups.
    ''' </summary>
    Public Async Function GetGroupMemberModelListByTerm4InvoiceLineIDAsync(Term4InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of GroupMemberModel))

        Dim args As String = $"Term4InvoiceLineID={Term4InvoiceLineID.ToString}"

        Return Await GetModelListAsync(Of GroupMemberModel)("GroupMember/GetGroupMemberModelListByTerm4InvoiceLineID", args).ConfigureAwait(False)

    End Function

End Class
