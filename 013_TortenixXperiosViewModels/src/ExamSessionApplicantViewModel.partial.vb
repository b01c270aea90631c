' Finds the remission lookup entry whose ID matches this applicant's Remission value, and exposes
' that entry's display name. The getter first uses the entry held by a RemissionViewModel parent.
' Otherwise it searches the parent collection's RemissionLK list, or the item's own list when
' there is no parent collection, and caches the match. The setter writes the chosen entry's ID
' back and flags the change.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel

#Region "Remission"








	Dim m_Remission_RemissionLK As LKRemissionViewModel
	Public Property Remission_RemissionLK As LKRemissionViewModel
		Get
			If Remission Is Nothing Then Return Nothing
			If ParentCollection IsNot Nothing Then
				If ParentCollection.ParentUpdateableViewModel IsNot Nothing Then
					' The type check is an exact match, so a subclass of RemissionViewModel falls
					' through to the list search.
					If ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(RemissionViewModel) Then Return DirectCast(ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel
				End If
				If ParentCollection.RemissionLK Is Nothing Then Return Nothing
			Else
				If RemissionLK Is Nothing Then Return Nothing
			End If
			' The cached entry is reused only while its ID still equals Remission; otherwise it is
			' dropped and the search runs again.
			If m_Remission_RemissionLK IsNot Nothing Then
				If m_Remission_RemissionLK.ID = Remission Then Return m_Remission_RemissionLK
				m_Remission_RemissionLK = Nothing
			End If
			If ParentCollection IsNot Nothing Then
				For Each indItem In ParentCollection.RemissionLK
					If indItem.ID = Remission Then
						m_Remission_RemissionLK = indItem
						Exit For
					End If
				Next
			Else
				For Each indItem In RemissionLK
					If indItem.ID = Remission Then
						m_Remission_RemissionLK = indItem
						Exit For
					End If
				Next
			End If
			' Returns the entry found by the search above, or Nothing when the search finds no
			' match.
			Return m_Remission_RemissionLK
		End Get
		Set(value As LKRemissionViewModel)
			m_Remission_RemissionLK = value
			' A Nothing Remission makes the comparison yield Nothing rather than True, so the
			' OrElse branch is needed. Assigning Nothing clears the cache but leaves Remission
			' unchanged.
			If m_Remission_RemissionLK IsNot Nothing AndAlso (Remission <> m_Remission_RemissionLK.ID OrElse Remission Is Nothing) Then
				Remission = m_Remission_RemissionLK.ID
				' Attached items report the change through their parent collection.
				If Attached Then
					ParentCollection.Modified = True
				Else
					Modified = True
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property Remission_DisplayName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
			If Remission_RemissionLK Is Nothing Then Return Nothing
			Return Remission_RemissionLK.DisplayName
		End Get
	End Property







































#End Region

End Class
