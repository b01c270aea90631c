' Adds audition applicants to a study and loads applicants for a group. AddToStudy creates and
' loads a StudyMemberViewModelCollection if none exists, fetches the study's items, then loads
' each selected applicant in the filtered list (or only the current one when check boxes are
' hidden). Each loaded applicant is passed with those items to AddMemberToStudy. AddToGroup only
' loads the current applicant.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports System.Linq
Imports System.Threading.Tasks

Partial Public Class AuditionApplicantViewModelCollection
  Inherits PupilActivityViewModelCollection

  Public Enum vmAuditionApplicantListLookupEnum
    ContactTag
  End Enum

  Private Async Function AddToStudy(LKStudyViewModel As LKStudyViewModel) As Task(Of ServerReplyContext)
    Dim result As ServerReplyContext
    Dim blnResult As Boolean

    result = New ServerReplyContext()

    If StudyMemberViewModelCollection Is Nothing Then
      StudyMemberViewModelCollection = New StudyMemberViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, ParentViewModel, False)
      blnResult = Await StudyMemberViewModelCollection.LoadLookups()
      If Not blnResult Then
        ' Resetting to Nothing makes the next call rebuild the collection and retry its lookups.
        StudyMemberViewModelCollection = Nothing
        Return New ServerReplyContext(False)
      End If
    End If

    'Get Study Items
    Dim dpStudyItem As New StudyItemProxy()
    ' Fetched once and shared by every applicant added below.
    Dim dpStudyItemReply As ServerModelListReplyContext(Of StudyItemModel) = Await dpStudyItem.GetStudyItemModelListByStudyAsync(LKStudyViewModel.ID)
    If Not dpStudyItemReply.Success Then
      result.SetError(dpStudyItemReply.ErrorContext, "")
      Return result
    End If

    If Me.ShowSelectCheckBox Then
      ' Stops at the first applicant that fails to load; applicants already added stay added and
      ' Modified is left unchanged.
      For Each vmMember As AuditionApplicantViewModel In vmFilteredList.Where(Function(x) x.IsSelected)
        result = Await vmMember.LoadAuditionApplicantAsync
        If result.Success Then
          Me.AddMemberToStudy(vmMember, LKStudyViewModel, dpStudyItemReply.ModelList)
        Else
          Return result
        End If

      Next
    Else
      result = Await DirectCast(CurrentListViewModel, AuditionApplicantViewModel).LoadAuditionApplicantAsync
      If result.Success Then
        Me.AddMemberToStudy(DirectCast(CurrentListViewModel, AuditionApplicantViewModel), LKStudyViewModel, dpStudyItemReply.ModelList)
      Else
        Return result
      End If

    End If

    ' Reached only when every applicant load succeeded.
    ParentRecordCardViewModel.Modified = True

    Return result
  End Function

  Private Async Function AddToGroup(LKGroupViewModel As LKGroupViewModel) As Task(Of ServerReplyContext)
    Dim result As ServerReplyContext

    result = Await DirectCast(CurrentListViewModel, AuditionApplicantViewModel).LoadAuditionApplicantAsync()

    Return result
  End Function

End Class
