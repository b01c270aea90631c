' Adds lookup-backed properties to HireViewModel that turn the stored Bursary1, Bursary2 and
' Debtor ids into lookup view models, plus display names, archive flags, a formatted debtor status
' and visibility flags for screen fields. The bursary lookups are found at once by scanning a list
' held by the parent collection, or by the item itself when it has no collection. The debtor
' lookup is loaded in the background instead. Each lookup setter writes the chosen id back and
' marks the collection as modified when the item is attached, or the item itself otherwise.
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel


















	<Core.VSEditor("tblBooker", "Archive")>
	Public ReadOnly Property Booker_Archive As Boolean
		Get
			' In design mode a fixed value is returned, so the designer never reads lookup data.
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
			Return Booker_BookerLK?.Archive
		End Get
	End Property




	''' <summary>
	''' Cached bursary for Bursary1; on each read it is checked against Bursary1's current id and
	''' searched again when they differ.
	''' </summary>
	Private m_Bursary1_BursaryLK As LKBursaryViewModel
	Public Property Bursary1_BursaryLK As LKBursaryViewModel
		Get
			If Bursary1 Is Nothing Then Return Nothing
			' When the owning collection belongs to a BursaryViewModel, that parent's own lookup
			' is returned without comparing its ID to Bursary1.
			If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(BursaryViewModel) Then Return DirectCast(ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
			' If the lookup list has not been provided, Nothing is returned and the cache is not
			' consulted.
			If ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then Return Nothing
			If ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then Return Nothing
			' A search runs only when the cache is empty or stale: with ID 5 cached and Bursary1
			' set to 7, the list is scanned for 7.
			If m_Bursary1_BursaryLK Is Nothing OrElse m_Bursary1_BursaryLK.ID <> Bursary1 Then

				' Items in a collection search the list their collection shares; a standalone item
				' searches its own BursaryLK.
				If ParentCollection IsNot Nothing Then
					For Each ovm In ParentCollection.BursaryLK
						If ovm.ID = Bursary1 Then
							m_Bursary1_BursaryLK = ovm
							Exit For
						End If
					Next
				Else
					For Each ovm In BursaryLK
						If ovm.ID = Bursary1 Then
							m_Bursary1_BursaryLK = ovm
							Exit For
						End If
					Next
				End If
			End If
			Return m_Bursary1_BursaryLK
		End Get
		Set(value As LKBursaryViewModel)
			' Assigning Nothing clears the cache but leaves Bursary1 unchanged.
			m_Bursary1_BursaryLK = value
			If Not m_Bursary1_BursaryLK Is Nothing Then
				' Bursary1 Is Nothing is tested on its own because a <> comparison with a Nothing
				' nullable yields Nothing, which If treats as False.
				If Bursary1 <> m_Bursary1_BursaryLK.ID OrElse Bursary1 Is Nothing Then
					Bursary1 = m_Bursary1_BursaryLK.ID
					' An attached item records the change on its ParentCollection; a detached item
					' records it on itself.
					If Attached Then
						ParentCollection.Modified = True
					Else
						Modified = True
					End If
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property Bursary1_DisplayName As String
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
			Return Bursary1_BursaryLK?.DisplayName
		End Get
	End Property






	<Core.VSEditor("tblBursary", "Archive")>
	Public ReadOnly Property Bursary1_Archive As Boolean
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
			Return Bursary1_BursaryLK?.Archive
		End Get
	End Property




	''' <summary>
	''' Works the same way as Bursary1_BursaryLK, but is keyed on Bursary2 and uses its own cache
	''' field.
	''' </summary>
	Private m_Bursary2_BursaryLK As LKBursaryViewModel
	Public Property Bursary2_BursaryLK As LKBursaryViewModel
		Get
			If Bursary2 Is Nothing Then Return Nothing
			If ParentCollection?.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType() Is GetType(BursaryViewModel) Then Return DirectCast(ParentCollection.ParentUpdateableViewModel, BursaryViewModel).LKBursaryViewModel
			If ParentCollection IsNot Nothing AndAlso ParentCollection.BursaryLK Is Nothing Then Return Nothing
			If ParentCollection Is Nothing AndAlso BursaryLK Is Nothing Then Return Nothing
			If m_Bursary2_BursaryLK Is Nothing OrElse m_Bursary2_BursaryLK.ID <> Bursary2 Then

				If ParentCollection IsNot Nothing Then
					For Each ovm In ParentCollection.BursaryLK
						If ovm.ID = Bursary2 Then
							m_Bursary2_BursaryLK = ovm
							Exit For
						End If
					Next
				Else
					For Each ovm In BursaryLK
						If ovm.ID = Bursary2 Then
							m_Bursary2_BursaryLK = ovm
							Exit For
						End If
					Next
				End If
			End If
			Return m_Bursary2_BursaryLK
		End Get
		Set(value As LKBursaryViewModel)
			m_Bursary2_BursaryLK = value
			If Not m_Bursary2_BursaryLK Is Nothing Then
				If Bursary2 <> m_Bursary2_BursaryLK.ID OrElse Bursary2 Is Nothing Then
					Bursary2 = m_Bursary2_BursaryLK.ID
					If Attached Then
						ParentCollection.Modified = True
					Else
						Modified = True
					End If
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property Bursary2_DisplayName As String
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
			Return Bursary2_BursaryLK?.DisplayName
		End Get
	End Property






	<Core.VSEditor("tblBursary", "Archive")>
	Public ReadOnly Property Bursary2_Archive As Boolean
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
			Return Bursary2_BursaryLK?.Archive
		End Get
	End Property





	Private m_Debtor_DebtorLK As LKDebtorViewModel
	Public Property Debtor_DebtorLK As LKDebtorViewModel
		Get
			' With no debtor id, the cache is cleared so a stale debtor cannot be returned later.
			If Debtor Is Nothing Then m_Debtor_DebtorLK = Nothing : Return m_Debtor_DebtorLK

			If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
				' The load is started and not awaited, so this read returns whatever the field
				' holds now. After Debtor changes, that can be Nothing or the previous debtor, and
				' each such read starts another task.
				Task.Run(Async Function()
							 Await EnsureDebtor_DebtorLKLoadedAsync()
						 End Function)
			End If


			Return m_Debtor_DebtorLK
		End Get
		Set(value As LKDebtorViewModel)
			m_Debtor_DebtorLK = value
			If Not m_Debtor_DebtorLK Is Nothing Then
				If Debtor <> m_Debtor_DebtorLK.ID OrElse Debtor Is Nothing Then
					Debtor = m_Debtor_DebtorLK.ID
					If Attached Then
						ParentCollection.Modified = True
					Else
						Modified = True
					End If
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property Debtor_DisplayName As String
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
			Return Debtor_DebtorLK?.DisplayName
		End Get
	End Property







	Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
		Get
			Dim str As String = ""
			' A True result from UserGetFormattedValue means the hook has already filled str, so
			' the built-in code mapping is skipped.
			If Not UserGetFormattedValue("Debtor_DebtorStatus", str) Then
				If Debtor_DebtorStatus Is Nothing Then
					str = ""
				Else
					' For example, "H" gives "Held"; any code other than C, H or N gives an empty
					' string.
					Select Case Debtor_DebtorStatus
						Case "C" : str = "Closed"
						Case "H" : str = "Held"
						Case "N" : str = "Normal"
						Case Else : str = ""
					End Select
				End If
			End If
			Return str
		End Get
	End Property

	Public ReadOnly Property Debtor_DebtorStatus_Label As String
		Get
			Dim str As String = ""
			' If no custom label is supplied, a language string is used, with "Debtor Status" as
			' its default text.
			If Not UserGetLabelDsc("Debtor_DebtorStatus", str) Then Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
			Return str
		End Get
	End Property


	Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
		Get
			' Only HideInViewMode depends on state. It hides the field in view-only mode when the
			' status is empty, and VB's string equality treats Nothing as "" here. Any value the
			' cases do not list hides the field.
			Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways : Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideInViewMode
					If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ViewOnlyMode Then
						If Debtor_DebtorStatus = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

				Case Else : Return False
			End Select
		End Get
	End Property


	Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways : Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
				' Unlike the main status field, a single status option stays visible under
				' HideInViewMode whatever the view mode.
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideInViewMode : Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways : Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideInViewMode : Return True
				Case Else : Return False
			End Select
		End Get
	End Property


	Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.InvisibleAlways : Return False
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.VisibleAlways : Return True
				Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideInViewMode : Return True
				Case Else : Return False
			End Select
		End Get
	End Property
End Class
