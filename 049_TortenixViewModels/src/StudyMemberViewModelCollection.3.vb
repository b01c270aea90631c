' Fills this StudyMemberViewModelCollection with study member records filtered by a single Guid
' key. Each GetItemsBy method creates a new StudyMemberProxy, awaits the matching server query and
' passes the reply to LoadList. Unless the collection is a dependency view model, it then awaits
' LoadLookups and stores the result in LookupsLoaded. The reply is returned to the caller.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class StudyMemberViewModelCollection
  Inherits PupilActivityViewModelCollection

  Public Async Function GetItemsByPupilID(ByVal PupilID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))

    Dim proxy As New StudyMemberProxy
    Dim Value = Await proxy.GetStudyMemberByPupilIDAsync(PupilID, False)
    ' LoadList runs before the lookup await, so the collection already holds the fetched items
    ' while lookups are still loading.
    Me.LoadList(Value)
    ' Dependency view models skip lookup loading, so LookupsLoaded keeps its previous value.
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    ' The reply passed to LoadList is also handed back, so the caller can inspect it.
    Return Value
  End Function
  ''' <summary>
  ''' Returns a List of StudyMemberModel with the given AuditionApplicant ID
  ''' </summary>
  Public Async Function GetItemsByAuditionApplicant(ByVal AuditionApplicant As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))

    Dim proxy As New StudyMemberProxy
    Dim Value = Await proxy.GetStudyMemberByAuditionApplicantAsync(AuditionApplicant, False)

    Me.LoadList(Value)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    Return Value

  End Function

  ''' <summary>
  ''' Follows the same fetch, load and lookup order as GetItemsByPupilID.
  ''' </summary>
  Public Async Function GetItemsByLeaveReason(ByVal LeaveReason As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))

    Dim proxy As New StudyMemberProxy
    Dim Value = Await proxy.GetStudyMemberByLeaveReasonAsync(LeaveReason, False)

    Me.LoadList(Value)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    Return Value

  End Function

  Public Async Function GetItemsByVATCode(ByVal VATCode As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))

    Dim proxy As New StudyMemberProxy
    Dim Value = Await proxy.GetStudyMemberByVATCodeAsync(VATCode, False)

    Me.LoadList(Value)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    Return Value

  End Function

  ''' <summary>
  ''' Each call replaces the list contents through LoadList with the result for this key alone.
  ''' </summary>
  Public Async Function GetItemsByBursary1(ByVal Bursary1 As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))

    Dim proxy As New StudyMemberProxy
    Dim Value = Await proxy.GetStudyMemberByBursary1Async(Bursary1, False)

    Me.LoadList(Value)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    Return Value

  End Function

End Class
