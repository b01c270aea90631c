' Turns server lists of TeacherPayClaimModel into TeacherPayClaimViewModel items. LoadListAsync
' acts only on a successful reply and then raises change notices for VmList and VmFilteredList.
' LoadDependantListAsync reuses or creates a view model per model, then loads its linked tables.
Option Strict On
Option Explicit On
Option Infer Off

Imports Tortenix.Xperios.Core

Partial Public Class TeacherPayClaimViewModelCollection

#Region "Private Functions"

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.TeacherPayClaimModel), Optional ByVal ClearList As Boolean = True) As Task
    If ServerReply.Success Then

      ' With ClearList False, the existing items are kept.
      If ClearList Then VmList.Clear()

      For Each o As Models.TeacherPayClaimModel In ServerReply.ModelList
        Dim b As New TeacherPayClaimViewModel(Me, True, o, Nothing, False)
        Await b.InitialiseDataloadAsync
      Next

      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")
    End If

  End Function


  Public Async Function LoadDependantListAsync(ItemList As List(Of Models.TeacherPayClaimModel)) As Task
    For Each t As Models.TeacherPayClaimModel In ItemList
      ' Matches by TeacherPayClaim; with duplicates, the first match wins.
      Dim vm As TeacherPayClaimViewModel = VmList.Where(Function (e) e.TeacherPayClaim = t.TeacherPayClaim).FirstOrDefault
      If vm Is Nothing Then
        vm = New TeacherPayClaimViewModel(Me, True, t, Nothing, False)
      Else
        vm.ItemModel = t
      End If
      ' Awaited one item at a time, with initialisation finishing before linked tables load.
      Await vm.InitialiseDataloadAsync
      Await vm.GetLinkedTablesAsync
    Next
  End Function

#End Region

End Class
