' Keeps a lookup list of data point event view models that is loaded lazily from the server and
' shown through a filtered view. Reading VMFilteredLK while VMLK is Nothing starts a background
' load and returns Nothing. The load fills VMLK and then raises a change for VMFilteredLK so
' bindings read it again. FilterChanged clears VMLK so the next read reloads with the current
' filter, and SetSelectedAsync picks its item from that same filtered view.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKDataPointEventViewModelCollection
	Inherits LKBaseViewModelCollection

	Public Sub New()
		MyBase.New()
	End Sub

	Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDataPointEventViewModel)
		Get
			Try
				If VMLK Is Nothing Then
					' GettingData stops a second load from starting while one is running, so
					' callers get Nothing until the first load finishes.
					If GettingData Then Return Nothing
					GettingData = True
					' ContinueWith clears GettingData once the task ends in any way, including the
					' GUID branch and a faulted load.
					Task.Run(Async Function()
						         ' if the filter looks like DPE, then
						         ' filter on the guid also
						         If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
							         ' A 36-character filter with a dash at index 8 has the shape
							         ' of a GUID and is matched exactly, in lower case, against
							         ' the event; single quotes are doubled so the text stays
							         ' inside the quoted predicate.
							         Await LoadLookupItemsAsync("DataPointEvent = '" & LKFilter.ToLower.Replace("'", "''") & "'")
						         Else
							         If Await LoadLargeTableLKRecordsAsync() Then
								         ' we loaded a specific record and add it to the list
							         Else
								         ' With fewer than three characters no query runs and VMLK
								         ' stays Nothing, so the next read checks again.
								         If LKFilter.Length >= 3 Then
									         Await LoadLookupItemsAsync("DataPoint like '" & LKFilter.Replace("'", "''") & "%'")
								         End If
							         End If
							         GettingData = False
						         End If
					         End Function).ContinueWith(Sub(t) GettingData = False)
					Return Nothing
				Else
					' The list from GetFilteredLKList wins when there is one; otherwise at most
					' LookupTakeNo items are returned, skipping archived ones unless
					' IncludeArchive is set.
					Dim xReturn As IEnumerable(Of LKDataPointEventViewModel) = GetFilteredLKList()
					If xReturn IsNot Nothing Then
						Return xReturn
					Else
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

	Private m_vmLK As ObservableCollection(Of LKDataPointEventViewModel)
	Public Property VMLK As ObservableCollection(Of LKDataPointEventViewModel)
		Get
			Return m_vmLK
		End Get
		Set(value As ObservableCollection(Of LKDataPointEventViewModel))
			' The handler moves from the old collection to the new one, so a replaced list no
			' longer calls ListChanged.
			If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			m_vmLK = value
			If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			RaisePropertyChanged("VMLK")
		End Set
	End Property

	Private Sub ListChanged(sender As Object, e As EventArgs)
	End Sub

	Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
		If VMLK Is Nothing Then Return
		Dim xLK = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
		If xLK IsNot Nothing Then xLK.LookupChanged("")
	End Sub

	Public Overrides Sub FilterChanged()
		' A Nothing list makes the next VMFilteredLK read start a fresh load.
		VMLK = Nothing
	End Sub

	Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
		' not done yet - return nothing
		Return Await Task.FromResult(New ServerReplyContext())
	End Function

	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
		Dim proxy As DataPointEventProxy = New DataPointEventProxy
		Dim xSR As ServerLKModelListReplyContext(Of LKDataPointEventModel) = Await proxy.DataPointEventLookupAsync(Predicate)
		' A failed reply still gets an empty, non-Nothing list, so VMFilteredLK does not start
		' another load.
		If Not xSR.Success Then
			' just add an empty array
			VMLK = New ObservableCollection(Of LKDataPointEventViewModel)
		Else
			VMLK = New ObservableCollection(Of LKDataPointEventViewModel)
			For Each xLK As LKDataPointEventModel In xSR.ModelList
				VMLK.Add(New LKDataPointEventViewModel() With {.LKDataPointEventModel = xLK, .ParentCollection = Me})
			Next
		End If
		' With AutoSelect on, index -1 selects the first shown, non-archived item; otherwise
		' bindings are told to re-read the filtered list.
		If AutoSelect AndAlso VMLK.Count > 0 Then
			Await SetSelectedAsync(-1)
		Else
			RaisePropertyChanged("VMFilteredLK")
		End If
		Return xSR
	End Function

	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
		Dim xFiltered As IEnumerable(Of LKDataPointEventViewModel) = VMFilteredLK
		If xFiltered Is Nothing Then Return
		If Index = -1 Then
			Await SetCurrentLKViewModelAsync(xFiltered.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
		Else
			' Index counts positions in the filtered sequence, not in VMLK.
			Await SetCurrentLKViewModelAsync(xFiltered(Index))
		End If
	End Function

End Class
