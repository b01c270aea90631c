' Provides a lookup list of error-log entries that loads lazily and filters by what the user
' types. Reading VMFilteredLK while no list is held starts GetVMLK in the background, which
' chooses a server query from LKFilter and hands it to LoadLookupItemsAsync. That method fills
' VMLK and then raises a change for VMFilteredLK so bound views read it again. FilterChanged
' clears VMLK, so the next read reloads with the new filter.
#Region "Imports"

	Imports Tortenix.Xperios.Core
	Imports Tortenix.Xperios.Models
	Imports Tortenix.Xperios.DataProxy
	Imports System.Collections.ObjectModel
	Imports System.ComponentModel
	Imports System.Text.Json

#End Region

Public Class LKErrorLogViewModelCollection
	Inherits LKBaseViewModelCollection

	''' <summary>
	''' While VMLK is Nothing this returns Nothing at once and, unless a load is already running,
	''' starts one on a worker thread; the result appears only after the later change notification.
	''' Any exception also yields Nothing.
	''' </summary>
	Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKErrorLogViewModel)
		Get
			Try
				If Me.VMLK Is Nothing Then
					If Me.GettingData = True Then
						Return Nothing
					Else
						Task.Run(AddressOf GetVMLK)
						Return Nothing
					End If
				End If
				Dim LKList As IEnumerable(Of LKErrorLogViewModel) = GetFilteredLKList()
				If LKList IsNot Nothing Then
					Return LKList
				ElseIf XperiosViewModel.IncludeArchive = True Then

					Return Me.VMLK.Take(XperiosViewModel.LookupTakeNo)
				Else
					Return Me.VMLK.Where(Function(q) q.Archive = False).Take(XperiosViewModel.LookupTakeNo)

				End If
			Catch ex As Exception
				Return Nothing
			End Try

		End Get
	End Property

	''' <summary>
	''' Backing field for VMLK; Nothing means no list is loaded yet.
	''' </summary>
	Private m_vmLK As ObservableCollection(Of LKErrorLogViewModel)

	''' <summary>
	''' The setter moves the CollectionChanged subscription to the new collection, so a replaced
	''' collection no longer raises events into this object.
	''' </summary>
	Public Property VMLK() As ObservableCollection(Of LKErrorLogViewModel)

		Get
			Return Me.m_vmLK
		End Get
		Set(ByVal value As ObservableCollection(Of LKErrorLogViewModel))

			' Remove old event handler
			If Me.m_vmLK IsNot Nothing Then RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged

			' Set new Value
			Me.m_vmLK = value

			' Add new event handler
			If Me.m_vmLK IsNot Nothing Then AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged

			' Raise Property Changed
			Me.RaisePropertyChanged("VMLK")
		End Set
	End Property

	Private Sub ListChanged(sender As Object, e As EventArgs)

	End Sub


	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		Dim LKVM As LKErrorLogViewModel

		' The null-conditional operators make this a no-op when no list is loaded or no item has
		' the ID.
		LKVM = Me.VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault
		LKVM?.LookupChanged("")
	End Sub


	Public Overrides Sub FilterChanged()
		' Dropping the list makes the next VMFilteredLK read trigger a reload.
		Me.VMLK = Nothing
	End Sub
	Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
		Dim filteredList As IEnumerable(Of LKBaseViewModel)
		' Filter forms and their matches: "12-05" has '-' as its third character, so items whose
		' short date string starts with it; "*disk" matches descriptions containing "disk"; "!smi"
		' matches last names starting with "smi"; any other text matches the start of the
		' description. Text comparisons are case-insensitive, and each branch sorts newest first.
		If Me.LKFilter = "" Then
			filteredList = Me.VMLK.OrderByDescending(Function(x) x.DateTimeStamp)
		ElseIf Me.LKFilter.Length > 2 AndAlso Me.LKFilter.Substring(2, 1) = "-" Then
			filteredList = Me.VMLK.Where(Function(x) x.DateTimeStamp.ToShortDateString.StartsWith(Me.LKFilter.ToLower)).OrderByDescending(Function(x) x.DateTimeStamp)

		ElseIf Me.LKFilter.Substring(0, 1) = "*" Then
			filteredList = Me.VMLK.Where(Function(x) x.ErrorLogDsc.ToLower.Contains(Me.LKFilter.ToLower.Substring(1))).OrderByDescending(Function(x) x.DateTimeStamp)

		ElseIf Me.LKFilter.Substring(0, 1) = "!" Then
			filteredList = Me.VMLK.Where(Function(x) x.LastName.ToLower.StartsWith(Me.LKFilter.ToLower.Substring(1))).OrderByDescending(Function(x) x.DateTimeStamp)

		Else
			filteredList = Me.VMLK.Where(Function(x) x.ErrorLogDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).OrderByDescending(Function(x) x.DateTimeStamp)

		End If
		Return filteredList
	End Function
	Public Overrides Function GetHelpText(ControlName As String) As String
		Return "Start typing the first few characters of the Error description to filter this list.  If you enter an '*' followed by text the list will be filtered to those error descriptions containing the entered text.  " & vbNewLine &
			"You can also start typing a date to filter the list of errors by their creation date or enter an '!' followed by the first few letters of a users last name to filter errors by user"
	End Function

	Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

		' Does no loading here; loading happens through GetVMLK and LoadLookupItemsAsync.
		Return Await Task.FromResult(New ServerReplyContext)

	End Function
	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

		Dim response As ServerLKModelListReplyContext(Of LKErrorLogModel)
		Dim Proxy = New ErrorLogProxy

		response = Await Proxy.ErrorLogLookupAsync(Predicate)
		If response.Success = False Then
			' A failed reply still sets an empty collection, so VMLK is no longer Nothing and
			' VMFilteredLK does not start another load.
			Me.VMLK = New ObservableCollection(Of LKErrorLogViewModel)
		Else
			Me.VMLK = New ObservableCollection(Of LKErrorLogViewModel)
			For Each model In response.ModelList
				Me.VMLK.Add(New LKErrorLogViewModel With {.LKErrorLogModel = model, .ParentCollection = Me})
			Next
		End If
		If Me.AutoSelect = True AndAlso Me.VMLK.Count > 0 Then
			Await Me.SetSelectedAsync(-1)
		Else
			Me.RaisePropertyChanged("VMFilteredLK")
		End If
		Return response

	End Function


	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
		If Index = -1 Then
			Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(q) q.Index = Index).FirstOrDefault)
		Else
			Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
		End If

	End Function

	Private Async Function GetVMLK() As Task
		' A 36-character filter with '-' at position 8 has the shape of a GUID and is looked up by
		' exact ErrorLog value. Single quotes are doubled to keep the text inside the SQL string
		' literal.
		If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
			Await Me.LoadLookupItemsAsync($"ErrorLog = '{Me.LKFilter.ToLower.Replace("'", "''")}'")
		Else
			Dim LargeTable = Await Me.LoadLargeTableLKRecordsAsync()
			' A description query is sent only when LoadLargeTableLKRecordsAsync returns False and
			' at least three characters have been typed.
			If LargeTable = False AndAlso Me.LKFilter.Length >= 3 Then
				Await Me.LoadLookupItemsAsync($"ErrorLogDsc like '{Me.LKFilter.Replace("'", "''")}%'")
			End If
			Me.GettingData = False
		End If
	End Function

End Class
