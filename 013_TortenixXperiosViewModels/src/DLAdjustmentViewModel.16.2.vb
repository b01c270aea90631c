' Maps this adjustment's Remission key to its LKRemissionViewModel lookup entry and exposes that
' entry's display name. The getter first prefers the parent RemissionViewModel's own lookup, then
' a cached entry, then a linear scan of the parent collection's RemissionLK list or, with no
' parent collection, this object's own RemissionLK list.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.Utils
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
#Region "Generated"


	
	

	
	


	
	
	

	
	
	

	
	
	

	
	
	

	
	
	

	
	

	
	

	
	

	
	

	
	

	
	

	
	


	Public Property Remission_RemissionLK As LKRemissionViewModel
		Get
			If Remission IsNot Nothing Then
				' Only an exact type match takes this path; a subclass of RemissionViewModel falls
				' through to the list search.
				If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(RemissionViewModel) Then
					Return CType(ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel
				ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then
					Return Nothing
				ElseIf ParentCollection Is Nothing AndAlso RemissionLK Is Nothing Then
					Return Nothing
				Else
					If m_Remission_RemissionLK IsNot Nothing Then
						' An ID mismatch means Remission changed after caching; the old entry is
						' dropped so the lists below are searched again.
						If m_Remission_RemissionLK.ID <> Remission Then
							m_Remission_RemissionLK = Nothing
						Else
							Return m_Remission_RemissionLK
						End If
					End If
					If ParentCollection IsNot Nothing Then
						For Each checkParentVM In ParentCollection.RemissionLK
							If checkParentVM.ID = Remission Then
								m_Remission_RemissionLK = checkParentVM
								Return m_Remission_RemissionLK
							End If
						Next
					Else
						For Each checkVM In RemissionLK
							If checkVM.ID = Remission Then
								m_Remission_RemissionLK = checkVM
								Return m_Remission_RemissionLK
							End If
						Next
					End If
				End If
			Else
				Return Nothing
			End If
			' Reached only when no entry's ID matches Remission, so the cache is Nothing here.
			Return m_Remission_RemissionLK
		End Get
		Set(value As LKRemissionViewModel)
			m_Remission_RemissionLK = value
			' Assigning Nothing clears the cache but leaves Remission unchanged.
			If value IsNot Nothing Then
				If Remission <> value.ID OrElse (Remission Is Nothing) Then
					Remission = value.ID
					' An attached item flags its collection as modified rather than itself.
					If Me.Attached Then
						ParentCollection.Modified = True
					Else
						Me.Modified = True
					End If
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property Remission_DisplayName As String
		Get
			If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
			Dim childVM = Me.Remission_RemissionLK : If childVM Is Nothing Then Return Nothing
			Return childVM.DisplayName
		End Get
	End Property



#End Region


End Class
