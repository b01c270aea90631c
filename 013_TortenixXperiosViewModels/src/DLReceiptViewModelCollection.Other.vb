Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLReceiptViewModelCollection
  ''' <summary>
  ''' Each pending item adds its model to newmodellist. The whole batch is then sent in one proxy
  ''' call.
  ''' </summary>
  Public Overrides Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
    Dim newmodellist As New List(Of DLReceiptModel)
    Dim runiqueidlist As New List(Of Guid)

    Dim ldoneuniqueidlist As New List(Of Guid)
    For Each lvm In (From x In VmList Where x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      Dim lreply = Await lvm.UpdateItemAsync(ObjectStateAction, newmodellist, runiqueidlist, ldoneuniqueidlist)
      ' The first item that fails stops the update before anything is sent, so no partial batch
      ' reaches the server.
      If Not lreply.Success Then Return lreply
    Next

    'Update all listed items
    Dim lupdatereply As ServerModelListReplyContext(Of DLReceiptModel)

    lupdatereply = Await (New DLReceiptProxy(UseMaster)).UpdateDLReceiptsReturnDataAsync(newmodellist)
    If lupdatereply.Success Then
      ' Returned models are loaded without clearing the list, so rows not in the batch stay in
      ' place.
      Await LoadListAsync(lupdatereply, False)
    End If
    ' Runs whether or not the batch update succeeded. It counts the items still flagged as added,
    ' modified or deleted.
    IncrementUpdateStages()
    Return lupdatereply.ToServerReplyContext
  End Function

End Class
