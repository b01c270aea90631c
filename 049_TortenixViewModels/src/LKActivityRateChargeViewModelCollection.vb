Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
''' <summary>
''' Rate charges loaded from the server, with a filtered view and a current selection.
''' </summary>
Public Class LKActivityRateChargeViewModelCollection
	Inherits LKBaseViewModelCollection

	Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKActivityRateChargeViewModel)
		Get
			' This is Nothing until the first load assigns vmLK.
			If vmLK Is Nothing Then Return Nothing

			' Add any filtering here
			Try
				' Assigning to the property name inside Get sets the return value. When there is
				' no filter result, the full list is returned. Any exception returns Nothing.
				vmFilteredLK = CType(GetFilteredLKList(), IEnumerable(Of LKActivityRateChargeViewModel))
				If vmFilteredLK Is Nothing Then vmFilteredLK = vmLK

			Catch ex As Exception
				Return Nothing
			End Try
		End Get
	End Property

	Public Property vmLK As ObservableCollection(Of LKActivityRateChargeViewModel)
		Get
			Return m_vmLK
		End Get
		Set(value As ObservableCollection(Of LKActivityRateChargeViewModel))
			' Unhook the old list so it no longer calls ListChanged on this object after it is
			' replaced.
			If m_vmLK IsNot Nothing Then
				RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If

			m_vmLK = value

			If m_vmLK IsNot Nothing Then
				AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			RaisePropertyChanged("vmLK")
		End Set
	End Property
	Private m_vmLK As ObservableCollection(Of LKActivityRateChargeViewModel)

	' This routine should be automatically called if someone adds or removes an item from the list.
	Private Sub ListChanged(sender As Object, e As EventArgs)
		' Add any code you need here to respond to changes in the list i.e. item added or removed etc.
	End Sub

	Sub New()

	End Sub

	' Set the selected record and make it the current model. Note the list is already filtered.
	Sub SetSelected(ByVal Index As Integer)
		' -1 selects the first item that is shown and not archived, or Nothing if none qualifies.
		If Index = -1 Then
			CurrentLKModel = (From LK In vmFilteredLK
			  Where LK.ShowItem = True And LK.Archive = False).FirstOrDefault
		Else
			CurrentLKModel = vmFilteredLK(Index)
		End If
	End Sub
	' descendant code calls RefreshModifiedItem(e.ID) when a new item is modified (saved or created) and the ID is returned in an event from the view model. The function updates the ViewModel collection with the view model matching the ID
	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		' Only an item already in the list is refreshed. An unknown ID is ignored and nothing is
		' added.
		Dim LK = (From Leave In vmLK Where Leave.ID = ID).FirstOrDefault
		If LK IsNot Nothing Then LK.LookupChanged("")
	End Sub
	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

		Dim ActivityRateChargeProxy As New ActivityRateChargeProxy
		Dim serverResult As ServerLKModelListReplyContext(Of LKActivityRateChargeModel) = Await ActivityRateChargeProxy.ActivityRateChargeLookupAsync(Predicate, UseMaster)

		If Not serverResult.Success Then
			' A failed load leaves an empty list rather than Nothing, so the Count check below
			' still works.
			vmLK = New ObservableCollection(Of LKActivityRateChargeViewModel)
		Else
			' Empty existing list and create new observable collection
			vmLK = New ObservableCollection(Of LKActivityRateChargeViewModel)

			' Populate the LKActivityRateChargeModel Model property

			For Each itm In serverResult.ModelList
				Dim new_item = New LKActivityRateChargeViewModel With {
				.LKActivityRateChargeModel = itm,
				.ParentCollection = Me
				}
				vmLK.Add(new_item)

			Next
		End If

		' The filtered view is computed on read, so it is announced after vmLK is replaced.
		RaisePropertyChanged("vmFilteredLK")
		' With an empty list the current model keeps its previous value.
		If vmLK.Count > 0 Then SetSelected(-1)
		' The failure is still reported to the caller even though the list was emptied.
		Return (serverResult)
	End Function
End Class
