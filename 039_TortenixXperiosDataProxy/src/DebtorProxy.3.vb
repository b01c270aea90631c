' Builds query strings for the server's debtor endpoints and hands each one to the inherited list
' or single-model fetch, returning that call's reply context unchanged. Every method formats its
' arguments into a "Name=value&Name=value" string with String.Format and awaits the base call with
' ConfigureAwait(False), so the continuation does not resume on the caller's synchronization
' context. The methods share no state and can be called in any order.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

    Public Async Function SwitchToNewDebtorAsync(ByVal NewDebtor As Guid,
                                                 ByVal PrevDebtor As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SwitchToNewDebtorModel))

        ' String.Format writes each Guid in its default hyphenated 36-character form, and the
        ' values are inserted without URL encoding.
        Dim Args = String.Format("NewDebtor={0}&PrevDebtor={1}",
                                 NewDebtor,
                                 PrevDebtor)

        Return Await Me.GetModelListAsync(Of Debtor_SwitchToNewDebtorModel)("Debtor/SwitchToNewDebtor", Args).ConfigureAwait(False)

    End Function

    Public Async Function UpdateLastPaymentReminderAsync(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_UpdateLastPaymentReminderModel))

        Dim Args = String.Format("Debtor={0}",
                                 Debtor)

        Return Await Me.GetModelListAsync(Of Debtor_UpdateLastPaymentReminderModel)("Debtor/UpdateLastPaymentReminder", Args).ConfigureAwait(False)

    End Function

    Public Async Function IdentifyOverpaymentsAsync() As Task(Of ServerModelListReplyContext(Of Debtor_IdentifyOverpaymentsModel))

        ' String.Format("") gives an empty string, so this endpoint is requested with no
        ' arguments.
        Dim Args = String.Format("")

        Return Await Me.GetModelListAsync(Of Debtor_IdentifyOverpaymentsModel)("Debtor/IdentifyOverpayments", Args).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' With no arguments, the query becomes "IncludeArchive=False&amp;Offset=0&amp;Take=10000",
    ''' since Boolean formats as "True" or "False".
    ''' </summary>
    Public Async Function GetDebtorModelListAsync(Optional IncludeArchive As Boolean = False,
                                                  Optional Offset As Integer = 0,
                                                  Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DebtorModel))

        Dim Args = String.Format("IncludeArchive={0}&Offset={1}&Take={2}",
                                 IncludeArchive,
                                 Offset,
                                 Take)

        Return Await Me.GetModelListAsync(Of DebtorModel)("Debtor/GetDebtorModelList", Args).ConfigureAwait(False)

    End Function

    Public Async Function GetDebtorModelAsync(ByVal Debtor As Guid,
                                              ByVal IncludeContact As Boolean) As Task(Of ServerModelReplyContext(Of DebtorModel))

        Dim Args = String.Format("Debtor={0}&IncludeContact={1}",
                                 Debtor,
                                 IncludeContact)

        ' Unlike the other methods, this one uses the bare "Debtor" route and the single-model
        ' fetch, so its reply wraps one DebtorModel rather than a list.
        Return Await Me.GetModelAsync(Of DebtorModel)("Debtor", Args).ConfigureAwait(False)

    End Function

    Public Async Function GetDebtorModelListByDebtorAsync(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of DebtorModel))

        Dim Args = String.Format("Debtor={0}",
                                 Debtor)

        Return Await Me.GetModelListAsync(Of DebtorModel)("Debtor/GetDebtorModelListByDebtor", Args).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' ToUniversalTime converts a Local or Unspecified Kind as local time and leaves a Utc value
    ''' unchanged, so the caller's Kind decides the instant that is sent.
    ''' </summary>
    Public Async Function GetDebtorModelListByDDStartDateAsync(ByVal DDStartDate As DateTime?) As Task(Of ServerModelListReplyContext(Of DebtorModel))

        ' Nothing still sends "DDStartDate=" with an empty value. The value is converted to UTC
        ' to match its Z suffix, the quoted separators keep the current culture from changing
        ' them, and the value goes out with millisecond precision.
        Dim Args = String.Format("DDStartDate={0}",
                                 If(DDStartDate Is Nothing, "", CType(DDStartDate, DateTime).ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")))

        Return Await Me.GetModelListAsync(Of DebtorModel)("Debtor/GetDebtorModelListByDDStartDate", Args).ConfigureAwait(False)

    End Function


End Class
