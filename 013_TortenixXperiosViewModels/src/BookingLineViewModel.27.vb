' Saves the current booking line by running a before-update hook, the proxy update and an
' after-update hook in order, and provides a linked-table loader that makes no server call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModel


    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Returns a new reply context without loading any linked tables.
        Return Await Task.FromResult(New ServerReplyContext())

    End Function


    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim _Return As ServerReplyContext

        _Return = Await BeforeUpdateUserCodeAsync()

        ' Each step runs only if the previous one succeeded, so a failed step skips the rest and
        ' its reply is returned.
        If _Return.Success Then

            Dim _BookingLineProxy As New BookingLineProxy(UseMaster, False)

            _Return = Await _BookingLineProxy.UpdateBookingLineModelAsync(ItemModel)

        End If

        If _Return.Success Then

            _Return = Await AfterUpdateUserCodeAsync()

        End If

        ' A failure at any step leaves Modified unchanged.
        If _Return.Success Then
            Modified = False
        End If

        Return _Return

    End Function

End Class
