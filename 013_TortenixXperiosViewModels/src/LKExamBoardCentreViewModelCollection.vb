' Holds the loaded list of exam board centre view models and the filtered view that lookups bind
' to. LoadLookupItemsAsync replaces VMLK with a fresh collection built from the proxy's model
' list, optionally selects the current item, then announces VMFilteredLK. VMFilteredLK narrows
' VMLK by an ID string, by the base class's filtered list, or by a case-insensitive description
' prefix. It drops archived items unless IncludeArchive is set and caps the count at LookupTakeNo.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Collections.ObjectModel

''' <summary>
''' ViewModel to house a collection of <see cref="LKExamBoardCentreViewModel">LKExamBoardCentre</see>
''' </summary>
Public Class LKExamBoardCentreViewModelCollection
	Inherits LKBaseViewModelCollection

	''' <summary>
	''' Occurs when the collection is updated
	''' </summary>
	''' <param name="sender">Object that sent this event</param>
	''' <param name="e">Parameters of this event</param>
	Private Sub ListChanged(sender As Object, e As System.EventArgs)

	End Sub
	Private m_vmLK As ObservableCollection(Of LKExamBoardCentreViewModel)
	Public Overrides Sub RefreshModifiedItem(ID As Guid)

		' The first item whose ID matches gets LookupChanged(""). With no match, the
		' null-conditional call does nothing.
		VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
	End Sub
	''' <summary>
	''' The collection of loadedLKs
	''' </summary>
	Public Property VMLK() As ObservableCollection(Of LKExamBoardCentreViewModel)
		Get
			Return Me.m_vmLK
		End Get
		Set(ByVal value As ObservableCollection(Of LKExamBoardCentreViewModel))
			' Detaching from the old collection before attaching to the new one keeps ListChanged
			' subscribed to one collection at a time.
			If Me.m_vmLK IsNot Nothing Then
				RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			Me.m_vmLK = value
			If Me.m_vmLK IsNot Nothing Then
				AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			Me.RaisePropertyChanged("VMLK")
		End Set
	End Property

	''' <summary>
	''' Performs Lookup Operations 
	''' </summary>
	''' <param name="Predicate"></param>
	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

		Dim oProx As New ExamBoardCentreProxy
		Dim oRes = Await oProx.ExamBoardCentreLookupAsync(Predicate)

		If oRes.Success = False Then
			' A failed lookup still installs an empty collection, so bindings show no items rather
			' than the previous list. The proxy's reply is returned either way.
			Me.VMLK = New ObservableCollection(Of LKExamBoardCentreViewModel)
		Else
			Me.VMLK = New ObservableCollection(Of LKExamBoardCentreViewModel)
			For Each oM As LKExamBoardCentreModel In oRes.ModelList
				Me.VMLK.Add(New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = oM, .ParentCollection = Me})
			Next
		End If

		If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then Await Me.SetSelectedAsync(-1)

		' The VMLK setter only announces VMLK, so the filtered view is announced here after the
		' reload and any auto-selection.
		Me.RaisePropertyChanged("VMFilteredLK")
		Return oRes
	End Function

	''' <summary>
	''' Sets the selected item as the current item
	''' </summary>
	''' <param name="Index">ZeroBasedIndex of required item - or -1 to set selected</param>
	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
		If Index = -1 Then
			' An index of -1 selects the first filtered item flagged IsCurrent, or passes Nothing
			' when none is flagged. Other indexes count within VMFilteredLK, not VMLK.
			Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.IsCurrent = True).FirstOrDefault)
		Else
			Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
		End If
	End Function

	''' <summary>
	''' Filtered LK
	''' </summary>
	Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKExamBoardCentreViewModel)
		Get

			' A 36-character filter whose ninth character is a hyphen is taken as a hyphenated
			' Guid and compared exactly with ID.ToString. That method gives lower-case hex, so an
			' upper-case filter matches nothing.
			If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
				Return Me.VMLK.Where(Function(x) x.ID.ToString = Me.LKFilter)
			Else
				Try

					If Me.VMLK Is Nothing Then
						Return Nothing
					Else

						Dim oFilteredLK As IEnumerable(Of LKExamBoardCentreViewModel) = DirectCast(Me.GetFilteredLKList, IEnumerable(Of LKExamBoardCentreViewModel))
						If oFilteredLK IsNot Nothing Then
							If XperiosViewModel.IncludeArchive = True Then
								Return oFilteredLK.Take(XperiosViewModel.LookupTakeNo)
							Else
								Return oFilteredLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
							End If
						Else
							If XperiosViewModel.IncludeArchive = True Then
								' StartsWith with an empty filter is True, so an empty LKFilter
								' keeps every item up to LookupTakeNo.
								Return Me.VMLK.Where(Function(x) x.ExamBoardCentreDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
							Else
								Return Me.VMLK.Where(Function(x) x.Archive = False AndAlso x.ExamBoardCentreDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
							End If
						End If
					End If
				Catch ex As Exception
					' Any exception while building the result, including a failed DirectCast of
					' GetFilteredLKList, yields Nothing.
					Return Nothing
				End Try

			End If

		End Get
	End Property
End Class
