' Builds event delegate lookups that filter on a single Guid column. Each public method picks the
' table name from UseMasterDatabase, forms a WHERE clause comparing that column with the Guid's
' text, and passes the clause to EventDelegateLookupAsync, returning its reply. The methods share
' no state beyond that flag, so they can be called in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Newtonsoft.Json

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy

    Public Async Function EventDelegateLookupByDepositInvoiceTransIDAsync(DepositInvoiceTransID as Guid) As Task(of ServerLKModelListReplyContext(of LKEventDelegateModel))
        ' Choosing the name at call time keeps the column qualifier in step with the current
        ' UseMasterDatabase setting.
        Dim Table As String = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        ' With the flag False this yields tblEventDelegate.DepositInvoiceTransID =
        ' 'xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx', the hyphenated 36-character text from
        ' Guid.ToString, quoted as a string literal.
        Dim WhereClause As String = $"{Table}.DepositInvoiceTransID = '{DepositInvoiceTransID.ToString}'"
        ' The shared lookup's reply is returned as is, and this method adds no filtering or error
        ' handling.
        Return Await EventDelegateLookupAsync(WhereClause)
    End Function

    Public Async Function EventDelegateLookupByEventIDAsync(EventID as Guid) As Task(of ServerLKModelListReplyContext(of LKEventDelegateModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        Dim WhereClause As String = $"{Table}.EventID = '{EventID.ToString}'"
        Return Await EventDelegateLookupAsync(WhereClause)
    End Function

    Public Async Function EventDelegateLookupByInterestSourceAsync(InterestSource as Guid) As Task(of ServerLKModelListReplyContext(of LKEventDelegateModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        Dim WhereClause As String = $"{Table}.InterestSource = '{InterestSource.ToString}'"
        Return Await EventDelegateLookupAsync(WhereClause)
    End Function

    Public Async Function EventDelegateLookupByLeaveReasonAsync(LeaveReason as Guid) As Task(of ServerLKModelListReplyContext(of LKEventDelegateModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        Dim WhereClause As String = $"{Table}.LeaveReason = '{LeaveReason.ToString}'"
        Return Await EventDelegateLookupAsync(WhereClause)
    End Function

    Public Async Function EventDelegateLookupByAdditionalInformationFormAsync(AdditionalInformationForm as Guid) As Task(of ServerLKModelListReplyContext(of LKEventDelegateModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        Dim WhereClause As String = $"{Table}.AdditionalInformationForm = '{AdditionalInformationForm.ToString}'"
        Return Await EventDelegateLookupAsync(WhereClause)
    End Function

    Public Async Function EventDelegateLookupByPupilIDAsync(PupilID as Guid) As Task(of ServerLKModelListReplyContext(of LKEventDelegateModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        ' Only the column name differs between these methods, and each one uses the same table
        ' choice and quoting.
        Dim WhereClause As String = $"{Table}.PupilID = '{PupilID.ToString}'"
        Return Await EventDelegateLookupAsync(WhereClause)
    End Function

    Public Async Function EventDelegateLookupByRemissionAsync(Remission as Guid) As Task(of ServerLKModelListReplyContext(of LKEventDelegateModel))
        Dim Table As String = If(Me.UseMasterDatabase, "tblEventDelegateMaster", "tblEventDelegate")
        ' Remission is compared as quoted Guid text, like every other column in these lookups.
        Dim WhereClause As String = $"{Table}.Remission = '{Remission.ToString}'"
        Return Await EventDelegateLookupAsync(WhereClause)
    End Function

End Class
