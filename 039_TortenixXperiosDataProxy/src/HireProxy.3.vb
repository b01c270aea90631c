' Fetches lists of hire records from a remote service, each method looking them up by at most one
' Guid key. Every method formats its key as a single name=value text, pairs it with a "Hire/..."
' route, and hands both to the inherited GetModelListAsync, returning that reply context
' unchanged. The methods share no state of their own and may be called in any order. Each awaits
' with ConfigureAwait(False), so the code after the await does not resume on the caller's
' synchronization context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class HireProxy
    Inherits TortenixBaseProxy

#Region "Get Model Lists"


    ''' <summary>
    ''' The name before "=" and the last segment of the route repeat the same key, so renaming one
    ''' means renaming the other as well; the Term3 to Term6 methods below follow the same pairing.
    ''' </summary>
    Public Async Function GetHireModelListByTerm2InvoiceLineIDAsync(Term2InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        ' String.Format writes the Guid in its default hyphenated 36-character form. Every lookup
        ' in this region builds its text the same way, so keep new ones alike.
        Dim url As String = String.Format("Term2InvoiceLineID={0}", Term2InvoiceLineID)

        Return Await Me.GetModelListAsync(Of HireModel)("Hire/GetHireModelListByTerm2InvoiceLineID", url).ConfigureAwait(False)
    End Function

    Public Async Function GetHireModelListByTerm3InvoiceLineIDAsync(Term3InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim url As String = String.Format("Term3InvoiceLineID={0}", Term3InvoiceLineID)

        Return Await Me.GetModelListAsync(Of HireModel)("Hire/GetHireModelListByTerm3InvoiceLineID", url).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Takes no argument, and its format string has no placeholder, so no name=value pair is built;
    ''' the reply holds Hire_ProgressPupilHiresModel items rather than HireModel.
    ''' </summary>
    Public Async Function ProgressPupilHiresAsync() As Task(Of ServerModelListReplyContext(Of Hire_ProgressPupilHiresModel))
        Dim url As String = String.Format("")

        Return Await Me.GetModelListAsync(Of Hire_ProgressPupilHiresModel)("Hire/ProgressPupilHires", url).ConfigureAwait(False)
    End Function

    Public Async Function GetHireModelListByTerm4InvoiceLineIDAsync(Term4InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim url As String = String.Format("Term4InvoiceLineID={0}", Term4InvoiceLineID)

        Return Await Me.GetModelListAsync(Of HireModel)("Hire/GetHireModelListByTerm4InvoiceLineID", url).ConfigureAwait(False)
    End Function

    Public Async Function GetHireModelListByTerm5InvoiceLineIDAsync(Term5InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim url As String = String.Format("Term5InvoiceLineID={0}", Term5InvoiceLineID)

        Return Await Me.GetModelListAsync(Of HireModel)("Hire/GetHireModelListByTerm5InvoiceLineID", url).ConfigureAwait(False)
    End Function

    Public Async Function GetHireModelListByTerm6InvoiceLineIDAsync(Term6InvoiceLineID As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim url As String = String.Format("Term6InvoiceLineID={0}", Term6InvoiceLineID)

        Return Await Me.GetModelListAsync(Of HireModel)("Hire/GetHireModelListByTerm6InvoiceLineID", url).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same pattern, keyed by the ProgressedFrom Guid instead of an invoice line.
    ''' </summary>
    Public Async Function GetHireModelListByProgressedFromAsync(ProgressedFrom As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))
        Dim url As String = String.Format("ProgressedFrom={0}", ProgressedFrom)

        Return Await Me.GetModelListAsync(Of HireModel)("Hire/GetHireModelListByProgressedFrom", url).ConfigureAwait(False)
    End Function

#End Region

End Class
