' Gives a lookup list of event extras that loads itself the first time it is read: reading
' VMFilteredLK while VMLK is empty starts a background query and returns Nothing.
' LoadLookupItemsAsync then fills VMLK and raises a change, so the view reads the property again
' and gets the loaded items. FilterChanged clears VMLK, so the next read queries again.
' GettingData stops a second load from starting while one is running.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKEventExtraViewModelCollection
	Inherits LKBaseViewModelCollection

#Region "PROPERTIES"

	Private m_vmLK As ObservableCollection(Of LKEventExtraViewModel)
	Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKEventExtraViewModel)
		Get
			Try
				If VMLK Is Nothing Then
					If GettingData Then
						Return Nothing
					Else
						' GO GET THE DATA
						Me.GettingData = True
						Call Task.Run(Async Function() As Task
							Try
							' A 36-character filter with "-" at index 8 is treated as an ID and
							' matched exactly in lower case; single quotes are doubled, so "ab'c"
							' becomes 'ab''c'.
							If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
								Await Me.LoadLookupItemsAsync("EventExtra = '" & Me.LKFilter.ToLower().Replace("'", "''") & "'")
							Else
								' If the large-table load returns False, filters of at least 3
								' characters run a prefix match: "abc" gives "EventExtraDsc like
								' 'abc%'". A 2-character filter loads nothing.
								If Not (Await Me.LoadLargeTableLKRecordsAsync()) AndAlso Me.LKFilter.Length >= 3 Then
									Await Me.LoadLookupItemsAsync("EventExtraDsc like '" & Me.LKFilter.Replace("'", "''") & "%'")
								End If
								Me.GettingData = False
							End If
							Finally
								' This runs even when the query throws, so a failed load does not
								' block later reads.
								Me.GettingData = False
							End Try
						End Function)
						Return Nothing
					End If
				Else

					Dim lstFiltered As IEnumerable(Of LKEventExtraViewModel) = Me.GetFilteredLKList
					If Not lstFiltered Is Nothing Then
						Return lstFiltered
					Else

						' If there is no custom filtered list, the first LookupTakeNo items are
						' returned, with archived items left out unless IncludeArchive is set.
						If XperiosViewModel.IncludeArchive Then
							Return VMLK.Take(XperiosViewModel.LookupTakeNo)
						Else
							Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
						End If

					End If

				End If

			Catch ex As Exception
				Return Nothing
			End Try
		End Get
	End Property

	Public Property VMLK As ObservableCollection(Of LKEventExtraViewModel)
		Get
			Return Me.m_vmLK
		End Get
		Set(value As ObservableCollection(Of LKEventExtraViewModel))
			If Not Me.m_vmLK Is Nothing Then
				RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
			End If

			Me.m_vmLK = value

			If Not Me.m_vmLK Is Nothing Then
				AddHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
			End If

			Call Me.RaisePropertyChanged("VMLK")
		End Set
	End Property

#End Region

	Private Sub ListChanged(sender As Object, e As EventArgs)

	End Sub

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		If Me.VMLK Is Nothing Then Exit Sub
		Dim m = Me.VMLK.Where(Function(f) f.LKEventExtraModel.ID = ID).FirstOrDefault
		If Not m Is Nothing Then m.LookupChanged("")
	End Sub

	Public Overrides Sub FilterChanged()
		Me.VMLK = Nothing
	End Sub

	Public Async Overrides Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
		Return Await Task.FromResult(New ServerReplyContext())
	End Function

	Public Async Overrides Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
		Dim srlk As ServerLKModelListReplyContext(Of LKEventExtraModel) = Await New EventExtraProxy().EventExtraLookupAsync(Predicate)
		' A failed reply still leaves an empty, non-null list, so the getter does not start
		' another query.
		If Not srlk.Success Then
			Me.VMLK = New ObservableCollection(Of LKEventExtraViewModel)()
		Else
			Me.VMLK = New ObservableCollection(Of LKEventExtraViewModel)()
			For Each m As LKEventExtraModel In srlk.ModelList
				Me.VMLK.Add(New LKEventExtraViewModel() With {
					.LKEventExtraModel = m,
					.ParentCollection = Me
				})
			Next
		End If

		If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
			Await Me.SetSelectedAsync(-1)
		Else
			Me.RaisePropertyChanged("VMFilteredLK")
		End If

		Return srlk

	End Function

	Public Async Overrides Function SetSelectedAsync(Index As Integer) As Task
		' Index -1 picks the first item that is shown and not archived.
		If Index = -1 Then
			' FIND THE FIRST SHOWABLE ITEM
			Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem AndAlso Not x.Archive).FirstOrDefault)
		Else
			Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
		End If
	End Function

End Class
