' Extends the partial AuditionApplicantViewModel class with an awaitable method whose empty body
' completes immediately.
Imports Tortenix.Xperios.Core

Partial Public Class AuditionApplicantViewModel
    Public Async Function EnsureBooker_BookerLKLoadedAsync() As Task
    End Function

#Region "Booker Properties"



#End Region


End Class
