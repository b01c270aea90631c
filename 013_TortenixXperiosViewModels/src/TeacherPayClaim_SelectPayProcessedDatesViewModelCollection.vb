' Holds the list of pay-processed date rows and fills it from the server. GetItemsAsync calls the
' pay-claim proxy and passes the reply to LoadListAsync. On success, LoadListAsync replaces VmList
' with one row per returned model. Each row adds itself to VmList through its constructor, which
' is why neither Add nor the load loop calls VmList.Add.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Public Class TeacherPayClaim_SelectPayProcessedDatesViewModelCollection
  Inherits ListBaseViewModelCollection(Of TeacherPayClaim_SelectPayProcessedDatesViewModel)


#Region "Constructors"
  Public Sub New()

    IsDependancyViewModel = False
    InitialiseViewModel()

  End Sub


  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)

    Me.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.ComplexViewModel = False
    InitialiseViewModel()

  End Sub

#End Region

  Public Function Add(TeacherPayClaim_SelectPayProcessedDatesModel As TeacherPayClaim_SelectPayProcessedDatesModel) _
                      As TeacherPayClaim_SelectPayProcessedDatesViewModel

    ' The constructor's Attach flag already places the new row in VmList; ItemModel is set by the
    ' initializer just after construction.
    Dim vm As New TeacherPayClaim_SelectPayProcessedDatesViewModel(Me, True) With {
        .ItemModel = TeacherPayClaim_SelectPayProcessedDatesModel
    }
    Return vm
  End Function

  Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of TeacherPayClaim_SelectPayProcessedDatesModel))

    Dim proxy As TeacherPayClaimProxy
    Dim ServerReply As ServerModelListReplyContext(Of TeacherPayClaim_SelectPayProcessedDatesModel)

    proxy = New TeacherPayClaimProxy(UseMaster, False)
    ' The reply is returned to the caller whatever its outcome, so callers must check Success
    ' themselves.
    ServerReply = Await proxy.SelectPayProcessedDatesAsync

    Await LoadListAsync(ServerReply)

    Return ServerReply

  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeacherPayClaim_SelectPayProcessedDatesModel)) _
                       As Task

    ' A failed reply leaves the existing rows untouched.
    If ServerReply.Success Then
      Me.VmList.Clear()

      'load data objects into collection
      For Each ItemModel As TeacherPayClaim_SelectPayProcessedDatesModel In ServerReply.ModelList
        ' Rows are initialised one at a time, and each row's data load is awaited before the next
        ' row is created.
        Await New TeacherPayClaim_SelectPayProcessedDatesViewModel(Me, True) With {.ItemModel = ItemModel}.InitialiseDataloadAsync
      Next

      'load collection properties
      RaisePropertyChanged("VmList")
    End If

    ' The refresh and move to the first record run even when the reply failed.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetToFirst)

  End Function


End Class
