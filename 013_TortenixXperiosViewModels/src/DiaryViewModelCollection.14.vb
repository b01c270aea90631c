' Fetches diary models for an owner, optionally from a start time, through DiaryProxy and turns
' each into a DiaryViewModel constructed with this collection. Both public fetchers pass the
' server reply to LoadListAsync, then load lookups unless this is a dependency view model, and
' return the reply so callers can check Success. LoadDependantListAsync instead works on models
' already in hand.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of DiaryViewModel)

	Public Async Function GetItemsByOwnerAsync(Owner As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        Dim Reply As ServerModelListReplyContext(Of DiaryModel) = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByOwnerAsync(Owner)
        ' ClearList defaults to False here, so repeated calls keep existing entries unless the
        ' caller asks to clear.
        Await LoadListAsync(Reply, ClearList)

		' Lookups load even when the reply failed and the list was left untouched.
		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookupsAsync()
		End If

        Return Reply

    End Function

    Public Async Function GetItemsByOwnerStartDateTimeAsync(Owner As Guid, StartDateTime As Date?, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))

        Dim Reply As ServerModelListReplyContext(Of DiaryModel) = Await New DiaryProxy(Me.UseMaster, False).GetDiaryModelListByOwnerStartDateTimeAsync(Owner, StartDateTime)
        Await LoadListAsync(Reply, ClearList)

		If IsDependancyViewModel = False Then
			LookupsLoaded = Await LoadLookupsAsync()
		End If

        Return Reply

    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of DiaryModel), Optional ClearList As Boolean = True) As Task

        ' A failed reply changes nothing: no clearing and no change notifications.
        If ServerReply.Success Then

            Dim Vm As DiaryViewModel

            If ClearList Then
                VmList.Clear()
            End If

            For Each Item In ServerReply.ModelList

                Vm = New DiaryViewModel(Me, True, Item, Nothing, False)
                Await Vm.InitialiseDataloadAsync()

            Next

            ' Both properties are raised so that bindings to either one re-read after the load.
            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))

        End If

    End Function

	Public Async Function LoadDependantListAsync(ItemList As List(Of DiaryModel)) As Task

		Dim Dvm As DiaryViewModel

		For Each Item In ItemList

			' An entry already in the list is matched by DiaryID and given the new model instead of
			' getting a second view model.
			Dvm = VmList.Where(Function(Vm) Vm.DiaryID = Item.DiaryID).FirstOrDefault

			If Dvm Is Nothing Then
				Dvm = New DiaryViewModel(Me, True, Item, Nothing, False)
			Else
				Dvm.ItemModel = Item
			End If

			' New and reused entries alike are reinitialised and their linked tables fetched, but
			' unlike LoadListAsync no property-change notification follows.
			Await Dvm.InitialiseDataloadAsync
			Await Dvm.GetLinkedTablesAsync()

		Next

	End Function

End Class
