' Fetches group-member and audition lookup data through proxies and turns it into view models for
' this collection. The group lookups replace VmList, move the current record to the first entry,
' and switch the loading indicator off and the activity grid on once the server call finishes. The
' audition lookup collection is created and loaded once, then reused. The transferred-from lookup
' returns only the first member not already present in VmList.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class PupilActivityViewModelCollection
 Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
 Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel



#Region " Load collection data "

#Region " Groups "

 ''' <summary>
 ''' Groups lookup on LK table based on supplied status code.
 ''' </summary>
 Public Async Function GroupMembersLookupByStatusAsync(ByVal Status As String) As Task(Of ServerReplyContext)

  Dim objServerLKInstanceReplyContext As ServerLKModelListReplyContext(Of LKGroupMemberModel)

  Dim objGroupMemberProxy As New GroupMemberProxy
  Dim objServerGroupMemberModelListReplyContext As ServerLKModelListReplyContext(Of LKGroupMemberModel)


  ' The code "W" goes to the waiting lookup; any other code is passed to the status lookup
  ' unchanged.
  If Status = "W" Then

   objServerGroupMemberModelListReplyContext = Await objGroupMemberProxy.GroupMemberLookupWaitingAsync()

  Else

   objServerGroupMemberModelListReplyContext = Await objGroupMemberProxy.GroupMemberLookupByStatusAsync(Status)

  End If

  ' The proxy's reply is returned to the caller as it is, so the caller sees that call's success
  ' or error context.
  objServerLKInstanceReplyContext = objServerGroupMemberModelListReplyContext


  ' VmList is replaced before Success is checked, so a failed lookup still leaves an empty list.
  VmList = New NotifyingList(Of IPupilActivityViewModel)

  If objServerGroupMemberModelListReplyContext.Success = True Then

   For Each objLKGroupMemberModel As LKGroupMemberModel In objServerGroupMemberModelListReplyContext.ModelList

    Dim objGroupMemberViewModel As New GroupMemberViewModel(Me, True, Nothing, Nothing, False)
    objGroupMemberViewModel.LKViewModel = New LKGroupMemberViewModel With {.LKGroupMemberModel = objLKGroupMemberModel}

   Next

  End If

  ' The refresh runs whether or not the lookup succeeded, positioning on the first record if there
  ' is one.
  RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

  ShowLoadingProgress = False

  ShowActivityGrid = True

  Return objServerLKInstanceReplyContext

 End Function

#End Region

 'Load Available Auditions
 '========================

 Public Async Function LoadAvailableAuditionsAsync() As Task

  Dim objServerReplyContext As ServerReplyContext

  ' The collection is assigned before its load, so later calls skip loading even if the first load
  ' failed.
  If LKAuditionViewModelCollection Is Nothing Then

   LKAuditionViewModelCollection = New LKAuditionViewModelCollection

   ' The filter "Archive=0" is passed to the lookup query.
   objServerReplyContext = Await LKAuditionViewModelCollection.LoadLookupItemsAsync("Archive=0")

   If objServerReplyContext.Success = False Then

    DisplayErrorMessage("Get Auditions", objServerReplyContext.ErrorContext, True, Nothing)

   Else

    ' Raising the change on vmFilteredLK lets bindings to the filtered list pick up the loaded
    ' items.
    LKAuditionViewModelCollection.RaisePropertyChanged("vmFilteredLK")

   End If

   ' AllowDrag is set after the load whether it succeeded or failed, but only on the first call.
   AllowDrag = True

  End If

 End Function

#End Region

#Region " Transfer "

 'Transfer Group
 '==============
 Private Async Function TransferGroupAsync(ByVal LKGroupViewModel As LKGroupViewModel) As Task(Of ServerReplyContext)

  Dim objServerReplyContext As New ServerReplyContext

  For Each objActivityViewModel As IPupilActivityViewModel In VmList


  Next

  Return objServerReplyContext

 End Function


 'Transferred from groups.
 '========================

 ''' <summary>
 ''' Lookup on LK table based on tranfered from lookup field.
 ''' </summary>
 ''' <remarks>The transferred from Guid is taken from the selected object in the vmlist.</remarks>
 Public Async Function GroupMemberLookupByTransferedFromAsync(ByVal TransferedFrom As System.Guid) As Task(Of ServerObjectReplyContext(Of GroupMemberViewModel))

  Dim objGroupMemberProxy As New GroupMemberProxy

  Dim objServerObjectReplyContext As New ServerObjectReplyContext(Of GroupMemberViewModel)

  Dim objServerLKModelListReplyContext As ServerLKModelListReplyContext(Of LKGroupMemberModel)

  objServerLKModelListReplyContext = Await objGroupMemberProxy.GroupMemberLookupByTransferedFromAsync(TransferedFrom)

  If objServerLKModelListReplyContext.Success = True Then

   ' Each VmList item is cast to GroupMemberViewModel, and Nullable.Equals treats two missing
   ' PupilIDs as equal. If the server returns pupils A then B and VmList already holds A, then B
   ' is returned.
   For Each objLKGroupMemberModel As LKGroupMemberModel In objServerLKModelListReplyContext.ModelList

    'This particular transferred from is doubled up, we only need 1.
    '===============================================================

    If VmList.Any(Function(f) Nullable.Equals(CType(f, GroupMemberViewModel).LKGroupMemberViewModel.LKGroupMemberModel.PupilID,
                  objLKGroupMemberModel.PupilID)) = False Then

     Dim objGroupMemberViewModel As New GroupMemberViewModel(Me, True, Nothing, Nothing, False) With {.LKViewModel = New LKGroupMemberViewModel With {.LKGroupMemberModel = objLKGroupMemberModel}}

     objServerObjectReplyContext.ReplyObject = objGroupMemberViewModel

     ' Only one match is kept, so any later duplicates of the same transfer are ignored.
     Exit For

    End If

   Next

  Else

   ' On failure ReplyObject stays unset and the proxy's error context is copied across.
   objServerObjectReplyContext.SetError(objServerLKModelListReplyContext.ErrorContext, "")

  End If

  ' These flags are reset on both success and failure.
  ShowLoadingProgress = False

  ShowActivityGrid = True

  Return objServerObjectReplyContext

 End Function


#End Region


End Class
