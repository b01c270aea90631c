' Looks up events by building a filter of the form "<table>.<column> = '<guid>'" and handing it to
' EventLookupAsync. The table prefix is "tblEventMaster" when UseMasterDatabase is True and
' "tblEvent" otherwise. The single-item lookup reduces the returned list to one model, while every
' by-column lookup returns the list reply unchanged.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Wraps the list-based lookup so a caller gets a single-model reply for one EventID.
    ''' </summary>
    Public Async Function EventLookupItemAsync(EventID As Guid
                                               ) As Task(Of ServerLKModelReplyContext(Of LKEventModel))

        Dim rContext = New ServerLKModelReplyContext(Of LKEventModel)

        ' The table name is joined to the format string before formatting, so with
        ' UseMasterDatabase False the filter becomes "tblEvent.EventID = '" + EventID.ToString() +
        ' "'", which is the hyphenated 36-character form.
        Dim lkupResult = Await EventLookupAsync(String.Format(If(UseMasterDatabase = True, "tblEventMaster", "tblEvent") + ".EventID = '{0}'", EventID))

        If lkupResult.Success = True Then
            ' If nothing matched, FirstOrDefault leaves Model as Nothing, so callers must check
            ' for Nothing even on success.
            rContext.Model = lkupResult.ModelList.FirstOrDefault
        Else
            ' The lookup's error context is carried onto this reply.
            rContext.SetError(lkupResult.ErrorContext, "")
        End If

        Return rContext
    End Function

    ''' <summary>
    ''' Each by-column method uses the same table switch and quoting, so an empty Guid still
    ''' produces a filter.
    ''' </summary>
    Public Async Function EventLookupByAcademicYearAsync(AcademicYear As Guid
                                                         ) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))

        Return Await EventLookupAsync(String.Format("{0}.AcademicYear = '{1}'", If(UseMasterDatabase = True, "tblEventMaster", "tblEvent"), AcademicYear))
    End Function

    Public Async Function EventLookupByActivityCancelReasonAsync(ActivityCancelReason As Guid
                                                                 ) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))

        Return Await EventLookupAsync(String.Format("{0}.ActivityCancelReason = '{1}'", If(UseMasterDatabase = True, "tblEventMaster", "tblEvent"), ActivityCancelReason))
    End Function

    Public Async Function EventLookupByActivityLevelAsync(ActivityLevel As Guid
                                                          ) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))

        Return Await EventLookupAsync(String.Format("{0}.ActivityLevel = '{1}'", If(UseMasterDatabase = True, "tblEventMaster", "tblEvent"), ActivityLevel))
    End Function

    Public Async Function EventLookupByActivitySectionAsync(ActivitySection As Guid
                                                            ) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))

        Return Await EventLookupAsync(String.Format("{0}.ActivitySection = '{1}'", If(UseMasterDatabase = True, "tblEventMaster", "tblEvent"), ActivitySection))
    End Function

    Public Async Function EventLookupByCentreIDAsync(CentreID As Guid
                                                     ) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))

        Return Await EventLookupAsync(String.Format("{0}.CentreID = '{1}'", If(UseMasterDatabase = True, "tblEventMaster", "tblEvent"), CentreID))
    End Function

    Public Async Function EventLookupByLedgerCodeAsync(LedgerCode As Guid
                                                       ) As Task(Of ServerLKModelListReplyContext(Of LKEventModel))

        Return Await EventLookupAsync(String.Format("{0}.LedgerCode = '{1}'", If(UseMasterDatabase = True, "tblEventMaster", "tblEvent"), LedgerCode))
    End Function

End Class
