Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModelCollection
  Public Overrides Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.LeaveAll) As Task(Of ServerReplyContext)

    'Update of VM's must load their data ignoring CurrentVM, We want every item to be udated
    For Each oVM In VmList

      Dim oItemProxy As New ExamSessionApplicantProxy(UseMaster)

      Dim oReplyContext = Await oItemProxy.ExamSessionApplicantLookupItemAsync(oVM.LKModel.ID)
      CheckAndSetNewCurrentAsync(oVM, oReplyContext.Model.ID)
      ' Keep the old model when the lookup fails, so a failed refresh leaves stale data rather
      ' than no data.
      If oReplyContext.Success Then oVM.LKModel = oReplyContext.Model
      ' The state is reset whether or not the lookup succeeded.
      oVM.HasChanges = False
      oVM.ObjectState = ObjectStateEnum.Unmodified

    Next

  End Function


End Class
