' Exposes bindable hire state: an edit flag that also refreshes the shared toolbar, an expansion
' flag that lazily starts loading resource assignments, and a teacher contact view model.
#Region " Imports "

Imports Tortenix.Xperios.Models

#End Region

Partial Public Class HireViewModel

	Public Overrides Property EditActivity As Boolean
		Set(ByVal value As Boolean)
			If Me.ChangePropertyValue(Of Boolean)(Me.m_EditActivity, value) = True Then
				RaisePropertyChanged("EditActivity")
				' Runs only when ChangePropertyValue reports True, so re-setting the same value
				' triggers no toolbar refresh.
				Me.ParentCollection.ToolbarCoordinator.RefreshToolbarOnce()
			End If
		End Set
		Get
			Return m_EditActivity
		End Get
	End Property

	Public Property HireIsExpanded As Boolean
		Set(ByVal value As Boolean)
			If Me.ChangePropertyValue(Of Boolean)(Me.m_HireIsExpanded, value) = True Then
				RaisePropertyChanged("HireIsExpanded")

				If value = True AndAlso Me.ResourceAssignmentsLoaded = False Then
					' Loading runs on a background task that is not awaited, so the setter returns
					' at once.
					Dim nonAwaitableCall = Task.Run(Async Function() Await Me.LoadResourceAssignments(False))
				End If
			End If
		End Set
		Get
			Return m_HireIsExpanded
		End Get
	End Property

	Public Property TeacherContactViewModel As ContactViewModel
		Set(ByVal value As ContactViewModel)
			If Me.ChangePropertyValue(Of ContactViewModel)(Me.m_TeacherContactViewModel, value) = True Then
				RaisePropertyChanged("TeacherContactViewModel")
			End If
		End Set
		Get
			Return m_TeacherContactViewModel
		End Get
	End Property

End Class
