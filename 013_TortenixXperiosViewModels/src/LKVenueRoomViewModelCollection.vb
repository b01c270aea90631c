' Holds venue-room lookup view models and serves bindings a filtered, size-capped list of them,
' loading from the server only when needed. Reading VMFilteredLK while VMLK is Nothing starts a
' background load and returns Nothing at once. LoadLookupItemsAsync fills VMLK and then either
' auto-selects an item or raises a change for VMFilteredLK, so bindings read it again.
' FilterChanged clears VMLK, so the next read reloads with the current filter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKVenueRoomViewModelCollection
	Inherits LKBaseViewModelCollection

#Region "Lookups"

	Private m_vmLK As ObservableCollection(Of LKVenueRoomViewModel)

	Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKVenueRoomViewModel)
		Get
			Try
				'Lookups not initialised
				If VMLK Is Nothing Then
					If GettingData Then
						Return Nothing
					Else
						Task.Run(Async Function()
									 'Exact ID given
									 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
										 Await LoadLookupItemsAsync("VenueRoom = '" & LKFilter.ToLower().Replace("'", "''") & "'")
									 Else
										 Dim largeTableLoaded As Boolean = Await LoadLargeTableLKRecordsAsync()
										 'otherwise filter if enough characters. Character count in LKFilter
										 If Not largeTableLoaded AndAlso LKFilter.Length >= 3 Then
											 Await LoadLookupItemsAsync("VenueID like '" & LKFilter.Replace("'", "''") & "%'")
										 End If
										 ' Activate Updating
										 GettingData = False
									 End If
								 End Function)
						Return Nothing
					End If
				End If
				'Apply filtering
				Dim aLK As IEnumerable(Of LKVenueRoomViewModel) = GetFilteredLKList()
				If (aLK IsNot Nothing) Then Return aLK
				' With no filtered list, the result is capped at LookupTakeNo. Archived items are
				' dropped unless IncludeArchive is set.
				If XperiosViewModel.IncludeArchive Then Return VMLK.Take(XperiosViewModel.LookupTakeNo)
				Return VMLK.Where(Function(x As LKVenueRoomViewModel) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)

			Catch ex As Exception
			End Try
			' Any exception in the getter is swallowed, and the property yields Nothing.
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' The setter moves the CollectionChanged subscription from the old collection to the new one,
	''' so a replaced collection no longer calls ListChanged.
	''' </summary>
	Public Property VMLK As ObservableCollection(Of LKVenueRoomViewModel)
		Set(value As ObservableCollection(Of LKVenueRoomViewModel))
			'Remove handler if set
			If (m_vmLK IsNot Nothing) Then
				RemoveHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
			End If
			'Assign value
			m_vmLK = value
			'Add handler if set
			If (m_vmLK IsNot Nothing) Then
				AddHandler m_vmLK.CollectionChanged, AddressOf Me.ListChanged
			End If
			'Notify lookups changed
			RaisePropertyChanged("VMLK")
		End Set
		Get
			Return m_vmLK
		End Get
	End Property

	Private Sub ListChanged(sender As Object, e As EventArgs)
	End Sub

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		' Finds the item with the given ID and tells it that its lookup text changed.
		Dim lkModified As LKVenueRoomViewModel = VMLK.Where(Function(x As LKVenueRoomViewModel) x.ID = ID).FirstOrDefault()
		lkModified.LookupChanged("")
	End Sub

	Public Overrides Sub FilterChanged()
		' Lookups reload on next access
		VMLK = Nothing
	End Sub
#End Region

	Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
		Return Await Task.FromResult(New ServerReplyContext)
	End Function

	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
		Dim svrProxy As New VenueRoomProxy()
		Dim srl As ServerLKModelListReplyContext(Of LKVenueRoomModel) = Await svrProxy.VenueRoomLookupAsync(Predicate)
		If (srl.Success = False) Then
			' A failed reply still installs an empty collection, so VMLK is no longer Nothing and
			' reads stop triggering loads until FilterChanged.
			VMLK = New ObservableCollection(Of LKVenueRoomViewModel)
		Else
			VMLK = New ObservableCollection(Of LKVenueRoomViewModel)
			For Each aLKVenueRoomModel In srl.ModelList
				VMLK.Add(New LKVenueRoomViewModel With {
					.LKVenueRoomModel = aLKVenueRoomModel,
					.ParentCollection = Me
				})
			Next
		End If
		' With AutoSelect on, index -1 picks the first shown, non-archived filtered item.
		If (AutoSelect = True AndAlso VMLK.Count > 0) Then
			Await SetSelectedAsync(-1)
		Else
			RaisePropertyChanged("VMFilteredLK")
		End If
		Return srl
	End Function


	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
		If Index = -1 Then
			Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x As LKVenueRoomViewModel) x.ShowItem And Not x.Archive).FirstOrDefault)
		Else
			' ElementAtOrDefault yields Nothing for an index outside the filtered list, and that
			' Nothing becomes the current item.
			Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
		End If
	End Function

End Class
