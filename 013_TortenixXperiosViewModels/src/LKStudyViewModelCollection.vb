' Holds the study lookup list and exposes a filtered view of it for binding. LoadLookupItemsAsync
' replaces VMLK with study items, and VMFilteredLK then reads LKFilter: a GUID-shaped filter
' selects by ID, a leading "#" selects by tag, and other text goes through GetFilteredLKList. That
' method matches name or code prefixes, and also name substrings once the filter has four
' characters, limited to the selected academic year while the year filter is on.
' InitialLoadLookupItemsAsync fills the academic-year list and selects the current year before
' calling the base load. The year-filter setters raise VMFilteredLK so bound views read it again.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core

Public Class LKStudyViewModelCollection
	Inherits LKBaseViewModelCollection
	Private m_vmLK As ObservableCollection(Of LKStudyViewModel)
	Private m_FilterByAcademicYear As Boolean = True
	Private m_SelectedLKAcademicYearModel As Models.LKAcademicYearModel
	Private m_LKAcademicYearModelList As List(Of Models.LKAcademicYearModel)
	Private m_ShowFilterByAcademicYear As Boolean = True

	Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKStudyViewModel)
		Get
			Try
				If VMLK Is Nothing Then Return Nothing
				Dim FilteredList As IEnumerable(Of LKStudyViewModel) = GetFilteredLKList()
				Dim FilterID As Guid
				' Plain text goes through GetFilteredLKList and is capped at LookupTakeNo,
				' dropping archived studies unless IncludeArchive is set. For example, filter
				' "mat" with LookupTakeNo 50 returns at most 50 items.
				If FilteredList IsNot Nothing AndAlso Not (LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, FilterID)) AndAlso Not LKFilter.StartsWith("#") Then
					If XperiosViewModel.IncludeArchive Then
						Return FilteredList.Take(XperiosViewModel.LookupTakeNo)
					Else
						Return FilteredList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
					End If
				Else
					' This branch is reached for a GUID-shaped or "#" filter, or when
					' GetFilteredLKList gave Nothing. The ID and tag branches apply no Take limit
					' and no archive filter. A 36-character string with a dash at position 8 that
					' is not a valid GUID makes Guid.Parse throw, and the Catch below returns
					' Nothing.
					If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
						Return VMLK.Where(Function(x) x.ID = Guid.Parse(LKFilter))
					ElseIf LKFilter.StartsWith("#") Then
						' Tags are split on bare commas, so "#science" matches "year7,science" but
						' not "year7, science".
						Return VMLK.Where(Function(x) x.Tags.ToLower.Split(",").Contains(LKFilter.ToLower.Substring(1)))
					Else
						If XperiosViewModel.IncludeArchive Then
							Return VMLK.Where(Function(x) x.StudyDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
						Else
							Return VMLK.Where(Function(x) x.StudyDsc.StartsWith(LKFilter) And x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
						End If
					End If
				End If
			Catch ex As Exception
				' Any failure, for example LKFilter being Nothing, gives the binding Nothing
				' rather than an exception.
				Return Nothing
			End Try
		End Get
	End Property

	Public Property VMLK As ObservableCollection(Of LKStudyViewModel)
		Get
			Return m_vmLK
		End Get
		Set(value As ObservableCollection(Of LKStudyViewModel))
			' Detaching before replacing leaves only the current collection wired to ListChanged.
			If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			m_vmLK = value
			If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			RaisePropertyChanged("VMLK")
		End Set
	End Property
	Private Sub ListChanged(sender As Object, e As System.EventArgs)

	End Sub
	Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
		' An ID with no matching item does nothing.
		Dim Item As LKStudyViewModel = (From v As LKStudyViewModel In VMLK Where v.ID = ID).FirstOrDefault
		If Item IsNot Nothing Then Item.LookupChanged("")
	End Sub
	Public Property FilterByAcademicYear As Boolean
		Get
			Return m_FilterByAcademicYear
		End Get
		Set(value As Boolean)
			' Both notifications follow only when ChangePropertyValue returns True.
			If ChangePropertyValue(Of Boolean)(m_FilterByAcademicYear, value, String.Empty) Then
				RaisePropertyChanged("FilterByAcademicYear")
				RaisePropertyChanged("VMFilteredLK")
			End If
		End Set
	End Property

	Public Property SelectedLKAcademicYearModel As Models.LKAcademicYearModel
		Get
			Return m_SelectedLKAcademicYearModel
		End Get
		Set(value As Models.LKAcademicYearModel)
			If ChangePropertyValue(Of Models.LKAcademicYearModel)(m_SelectedLKAcademicYearModel, value, String.Empty) Then
				RaisePropertyChanged("SelectedLKAcademicYearModel")
				RaisePropertyChanged("VMFilteredLK")
			End If
		End Set
	End Property

	Public Property LKAcademicYearModelList As List(Of Models.LKAcademicYearModel)
		Get
			Return m_LKAcademicYearModelList
		End Get
		Set(value As List(Of Models.LKAcademicYearModel))
			If ChangePropertyValue(Of List(Of Models.LKAcademicYearModel))(m_LKAcademicYearModelList, value, String.Empty) Then
				RaisePropertyChanged("LKAcademicYearModelList")
			End If
		End Set
	End Property
	Public ReadOnly Property AcademicYear_Label As String
		Get
			Return "Year"
		End Get
	End Property

	Public Property ShowFilterByAcademicYear As Boolean
		Get
			Return m_ShowFilterByAcademicYear
		End Get
		Set(value As Boolean)
			If ChangePropertyValue(Of Boolean)(m_ShowFilterByAcademicYear, value, String.Empty) Then
				RaisePropertyChanged("ShowFilterByAcademicYear")
				' Hiding the year option also turns it off, so a filter the user can no longer see
				' does not keep narrowing the list.
				If Not value Then
					FilterByAcademicYear = False
				End If
			End If
		End Set
	End Property

	Public Overrides Function GetFilteredLKList() As System.Collections.Generic.IEnumerable(Of LKBaseViewModel)
		Dim OrdList As IEnumerable(Of LKStudyViewModel)
		If FilterByAcademicYear AndAlso SelectedLKAcademicYearModel IsNot Nothing Then
			' Each of the two queries is capped at LookupTakeNo and Union drops items found by
			' both. With LookupTakeNo 20, "alg" uses only the prefix query, giving at most 20
			' items, while "alge" also runs the substring query, giving up to 40.
			OrdList = (From x In VMLK Where (x.StudyDsc.ToLower.StartsWith(LKFilter.ToLower) Or x.StudyCode.ToLower.StartsWith(LKFilter.ToLower)) AndAlso x.AcademicYear = SelectedLKAcademicYearModel.AcademicYear).Take(XperiosViewModel.LookupTakeNo).Union((From x In VMLK Where x.StudyDsc.ToLower.Contains(LKFilter.ToLower) AndAlso LKFilter.Length >= 4 AndAlso x.AcademicYear = SelectedLKAcademicYearModel.AcademicYear).Take(XperiosViewModel.LookupTakeNo))
		Else
			' This is the same pair of queries across all academic years.
			OrdList = (From x In VMLK Where (x.StudyDsc.ToLower.StartsWith(LKFilter.ToLower) Or x.StudyCode.ToLower.StartsWith(LKFilter.ToLower)) Take XperiosViewModel.LookupTakeNo).Union((From x In VMLK Where x.StudyDsc.ToLower.Contains(LKFilter.ToLower) And LKFilter.Length >= 4 Take XperiosViewModel.LookupTakeNo))
		End If

		Return OrdList
	End Function

	Public Overrides Function GetHelpText(ByVal ControlName As String) As String
        Return "Start typing the first few characters of the name or the code to filter this list, or enter four of more characters of any part of the name"
    End Function

	Public ReadOnly Property Drag_ToolTip As String
		Get
			Return XperiosLanguage.GetLanguageString("Drag_ToolTip", "Drag any Members and drop on to one of these Studies")
		End Get
	End Property
	Public Overrides Async Function InitialLoadLookupItemsAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
		' Every initial load turns the year filter back on, whatever the user chose before.
		FilterByAcademicYear = True
		Using ayp As New DataProxy.AcademicYearProxy
			Dim ayList = Await ayp.AcademicYearLookupAsync("")
			' The field is set directly, so the change event is raised by hand on the next line.
			m_LKAcademicYearModelList = ayList.ModelList.Where(Function(x) x.Archive = 0 Or XperiosViewModel.IncludeArchive).ToList
			RaisePropertyChanged("LKAcademicYearModelList")
			' If the current year is not in the list, the selection is Nothing and
			' GetFilteredLKList ignores the year.
			SelectedLKAcademicYearModel = LKAcademicYearModelList.Where(Function(x) x.AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo).FirstOrDefault
		End Using
		Return Await MyBase.InitialLoadLookupItemsAsync
	End Function
	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As System.Threading.Tasks.Task(Of ServerReplyContext)
		Dim rtn = Await (New DataProxy.StudyProxy).StudyLookupAsync(Predicate)
		If rtn.Success Then
			' Success and failure both leave a new collection, so VMLK is not Nothing after a load
			' and the Count check below is safe.
			VMLK = New ObservableCollection(Of LKStudyViewModel)
			For Each m In rtn.ModelList
				VMLK.Add(New LKStudyViewModel With {.LKStudyModel = m, .ParentCollection = Me})
			Next
		Else
			VMLK = New ObservableCollection(Of LKStudyViewModel)

		End If
		If AutoSelect AndAlso VMLK.Count > 0 Then
			Await SetSelectedAsync(-1)
		End If
		RaisePropertyChanged("VMFilteredLK")
		Return rtn
	End Function
	Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
		If Index <> -1 Then
			' Index is a position in VMFilteredLK, not in VMLK.
			Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
		Else
			' -1 picks the first filtered study whose name starts with the filter, or Nothing if
			' none does.
			Await SetCurrentLKViewModelAsync((From x In VMFilteredLK Where x.StudyDsc.ToLower.StartsWith(LKFilter.ToLower)).FirstOrDefault)
		End If
	End Function
End Class
