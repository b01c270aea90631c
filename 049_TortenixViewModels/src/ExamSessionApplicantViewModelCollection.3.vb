' Fetches exam session applicant records from the server that match one Guid key, with five
' methods that differ only in which proxy query they call. Each method builds a new proxy, awaits
' the filtered query, passes the reply to LoadList, and then loads lookups unless the collection
' is a dependency view model. The lookup step runs only after LoadList, and its result is stored
' in LookupsLoaded. Each method returns the same reply it loaded, so callers can inspect it.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.Async
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels


Partial Public Class ExamSessionApplicantViewModelCollection
  Inherits PupilActivityViewModelCollection

  Public Async Function GetItemsByLeaveReason(LeaveReason As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
    Dim modelProxy As New Tortenix.DataProxy.ExamSessionApplicantProxy
    Dim reply = Await modelProxy.GetExamSessionApplicantByLeaveReasonAsync(LeaveReason, False)
    Me.LoadList(reply)

    ' A dependency view model skips the lookup load, so its LookupsLoaded value stays as it was
    ' before the call.
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If

    Return reply
  End Function

  Public Async Function GetItemsByVATCode(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
    Dim modelProxy As New Tortenix.DataProxy.ExamSessionApplicantProxy
    Dim reply = Await modelProxy.GetExamSessionApplicantByVATCodeAsync(VATCode, False)
    Me.LoadList(reply)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If

    Return reply
  End Function

  Public Async Function GetItemsByBursary1(Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
    Dim modelProxy As New Tortenix.DataProxy.ExamSessionApplicantProxy
    Dim reply = Await modelProxy.GetExamSessionApplicantByBursary1Async(Bursary1, False)
    Me.LoadList(reply)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If

    Return reply
  End Function

  Public Async Function GetItemsByBursary2(Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
    Dim modelProxy As New Tortenix.DataProxy.ExamSessionApplicantProxy
    Dim reply = Await modelProxy.GetExamSessionApplicantByBursary2Async(Bursary2, False)
    Me.LoadList(reply)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If

    Return reply
  End Function

  Public Async Function GetItemsByExamCentre(ExamCentre As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))
    Dim modelProxy As New Tortenix.DataProxy.ExamSessionApplicantProxy
    Dim reply = Await modelProxy.GetExamSessionApplicantByExamCentreAsync(ExamCentre, False)
    Me.LoadList(reply)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If

    ' The reply is returned after LoadList has used it, so callers see the server result as well
    ' as the filled collection.
    Return reply
  End Function

End Class
