Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class Diary_SelectDiaryForExportViewModelCollection

	Public Async Function GetItemsAsync(Owner As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectDiaryForExportModel))

		Dim ServerReply = Await New DiaryProxy(UseMaster, False).SelectDiaryForExportAsync(Owner)
		Await LoadListAsync(ServerReply)
		Return ServerReply

	End Function

	Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Diary_SelectDiaryForExportModel)) As Task

		If ServerReply.Success Then
			VmList.Clear()
			For Each ServerModel In ServerReply.ModelList
				Await New Diary_SelectDiaryForExportViewModel(Me, True) With {.ItemModel = ServerModel}.InitialiseDataloadAsync
			Next
			RaisePropertyChanged("vmList")
		End If
		RefreshCollectionList(SetCurrentRecordEnum.SelectFirst)

	End Function

End Class
