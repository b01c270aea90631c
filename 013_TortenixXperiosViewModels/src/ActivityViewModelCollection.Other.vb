Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class PupilActivityViewModelCollection
 ''' <summary>
 ''' Submit Audition.
 ''' </summary>
 Private Async Function SubmitAuditionAsync(ByVal LKAuditionViewModel As LKAuditionViewModel) As Task(Of ServerReplyContext)

  Dim objServerReplyContext As New ServerReplyContext

  For Each objActivityViewModel As IPupilActivityViewModel In VmList

   'Only transfer is activity is present (checked)

   If objActivityViewModel.IsPresent = True Then

   End If

  Next

  'Flick to final activity.
  '========================


  Await RefreshCollectionListAsync(DataEnums.SetCurrentRecordEnum.FindIndex, ActivityCount)


  Return objServerReplyContext

 End Function

End Class
