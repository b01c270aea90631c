' Keeps centre lookup view models loaded through CentreProxy and offers a filtered view of them.
' LoadLookupItemsAsync replaces VMLK with a fresh collection, which is empty when the reply fails.
' It may then select the first filtered item, and it raises a change notice for VMFilteredLK.
' VMFilteredLK compares a 36-character filter with each item's ID text; any other filter uses
' GetFilteredLKList or a case-insensitive name-prefix match, hides archived items unless
' IncludeArchive is set, and caps the count at LookupTakeNo.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKCentreViewModelCollection
	Inherits LKBaseViewModelCollection

	Private m_vmLK As ObservableCollection(Of LKCentreViewModel)

	Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKCentreViewModel)

		Get



			If Me.VMLK Is Nothing Then Return Nothing

			' Both 36-character branches compare ID.ToString with the filter exactly, so the
			' letter case of the filter must match.
			If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then

				Return Me.VMLK.Where(Function(x) x.ID.ToString = LKFilter)

			ElseIf Me.LKFilter.Length = 36 Then
				Return Me.VMLK.Where(Function(x) x.ID.ToString = LKFilter)
			Else
				Try
					If Me.VMLK Is Nothing Then Return Nothing

					' A non-Nothing result from GetFilteredLKList takes precedence over the
					' name-prefix match, but the archive rule and the LookupTakeNo cap still
					' apply.
					Dim cachedResult As IEnumerable(Of LKCentreViewModel) = GetFilteredLKList()

					If cachedResult IsNot Nothing Then
						If XperiosViewModel.IncludeArchive Then Return cachedResult.Take(XperiosViewModel.LookupTakeNo)

						Return cachedResult.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
					End If

					If XperiosViewModel.IncludeArchive Then Return Me.VMLK.Where(Function(x) x.ContactName.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)

					Return Me.VMLK.Where(Function(x) Not x.Archive AndAlso x.ContactName.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
				Catch ex As Exception
					Return Nothing
				End Try
			End If
		End Get
	End Property

	Public Property VMLK As ObservableCollection(Of LKCentreViewModel)
		Get
			Return m_vmLK
		End Get
		Set(ByVal value As ObservableCollection(Of LKCentreViewModel))
			' The handler is removed from the old collection before the swap, so only the current
			' collection is wired to ListChanged.
			If m_vmLK IsNot Nothing Then
				RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			m_vmLK = value
			If m_vmLK IsNot Nothing Then
				AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			RaisePropertyChanged("VMLK")
		End Set
	End Property


	Private Sub ListChanged(sender As Object, e As EventArgs)
	End Sub


	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		' If no item has this ID, FirstOrDefault gives Nothing and the ?. operator skips
		' LookupChanged.
		Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
	End Sub

	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
		Dim lkProxy As New CentreProxy
		Dim lkReply = Await lkProxy.CentreLookupAsync(Predicate)

		If Not lkReply.Success Then
			Me.VMLK = New ObservableCollection(Of LKCentreViewModel)
		Else


			Me.VMLK = New ObservableCollection(Of LKCentreViewModel)
			For Each vmItem In lkReply.ModelList
				Me.VMLK.Add(New LKCentreViewModel With {.LKCentreModel = vmItem, .ParentCollection = Me})

			Next
		End If

		If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
			' An index of -1 means the first item of the filtered view.
			Await SetSelectedAsync(-1)
		End If
		Me.RaisePropertyChanged("VMFilteredLK")

		Return lkReply
	End Function

	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task


		If Index = -1 Then
			Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.FirstOrDefault)
		Else
			' An index past the end gives Nothing, which is then passed to
			' SetCurrentLKViewModelAsync.
			Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
		End If
	End Function
End Class
