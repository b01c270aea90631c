' Resolves this adjustment's academic year and term IDs to their lookup view models and surfaces
' fields read from them. Each resolver takes the lookup straight from the parent view model when
' that is exactly the matching type. Otherwise it searches the parent collection's lookup list, or
' the item's own list when there is no collection, and caches the match until the ID changes.
' Setting a lookup writes its ID back and flags modification. Display name, archive and
' open-progression properties read through the resolved lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Imports DP = Tortenix.Xperios.DataProxy
Imports BM = Tortenix.Xperios.Models
Imports DBC = Tortenix.Xperios.DataProxy.XperiosDatabaseConstants(Of Microsoft.Data.Sqlite.SqliteConnection, Microsoft.Data.Sqlite.SqliteTransaction)

Partial Public Class DLAdjustmentViewModel


#Region "AcademicYear_AcademicYearLK"
	Private m_AcademicYear_AcademicYearLK As LKAcademicYearViewModel
	Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
		Get
			' GetType Is compares exact types, so a parent that derives from AcademicYearViewModel
			' falls through to the list search.
			If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearViewModel) Then
'Get LK from ParentVM
				Return CType(ParentCollection.ParentUpdateableViewModel, AcademicYearViewModel).LKAcademicYearViewModel
			ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearLK Is Nothing Then
				' A null list yields Nothing instead of failing in the loop below; the
				' collection's list is used whenever a collection exists, even if the item has its
				' own.
				Return Nothing
			ElseIf ParentCollection Is Nothing AndAlso AcademicYearLK Is Nothing Then
				Return Nothing
			Else
				' The cache is reused while its ID still equals AcademicYear; e.g. after
				' AcademicYear changes from 5 to 6 the cache is cleared and the list scanned
				' linearly for ID 6, returning Nothing if absent.
				If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
					m_AcademicYear_AcademicYearLK = Nothing
					If ParentCollection IsNot Nothing Then
						For Each LKFCVM As LKAcademicYearViewModel In ParentCollection.AcademicYearLK
							If LKFCVM.ID = AcademicYear Then
								m_AcademicYear_AcademicYearLK = LKFCVM
								Exit For
							End If
						Next
					Else
						For Each LKFCVM As LKAcademicYearViewModel In AcademicYearLK
							If LKFCVM.ID = AcademicYear Then
								m_AcademicYear_AcademicYearLK = LKFCVM
								Exit For
							End If
						Next
					End If
				End If
				Return m_AcademicYear_AcademicYearLK
			End If
		End Get
		Set(value As LKAcademicYearViewModel)
			' Setting Nothing clears the cache without touching AcademicYear, so the next get
			' searches again by the existing ID.
			m_AcademicYear_AcademicYearLK = value
			If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso AcademicYear <> m_AcademicYear_AcademicYearLK.ID Then
				AcademicYear = m_AcademicYear_AcademicYearLK.ID
				' Attached items flag only the parent collection, detached ones only themselves;
				' the VAT setters, by contrast, flag both.
				If Attached Then
					ParentCollection.Modified = True
				Else
					Modified = True
				End If
			End If
		End Set
	End Property

#Region "AcademicYear_DisplayName"
	Public ReadOnly Property AcademicYear_DisplayName As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(DisplayName)"
			Else
				Return AcademicYear_AcademicYearLK?.DisplayName
			End If
		End Get
	End Property
#End Region

#Region "AcademicYear_AcademicYearDsc"
#End Region

#Region "AcademicYear_AcademicYearNo"
#End Region

#Region "AcademicYear_DefaultFirstSession"
#End Region

#Region "AcademicYear_DefaultSessions"
#End Region

#Region "AcademicYear_OpenSchedule"
#End Region

#Region "AcademicYear_OpenPupilProgression"
	<VSEditor("tblAcademicYear", "OpenPupilProgression")> Public ReadOnly Property AcademicYear_OpenPupilProgression As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Return AcademicYear_AcademicYearLK?.OpenProgression
			End If
		End Get
	End Property
	Public ReadOnly Property AcademicYear_OpenPupilProgression_Label As String
		Get
			Dim Lbl As String = ""

			' The user-code label is keyed by the prefixed name, while the language fallback uses
			' the unprefixed key with default text Open Pupil Progression.
			If UserGetLabelDsc("AcademicYear_OpenPupilProgression", Lbl) = False Then Lbl = XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")

			Return Lbl
		End Get
	End Property
	Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible As Boolean
		Get
			' Both view modes default to visible, so only user code can hide this field; an
			' unrecognised result hides it.
			Select Case UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")
				Case TortenixCoreEnums.CheckVisibilityEnum.IsNotVisible : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.IsVisible : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnly Then
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
#End Region

#Region "AcademicYear_Archive"
	<VSEditor("tblAcademicYear", "Archive")> Public ReadOnly Property AcademicYear_Archive As Boolean
		Get
			If Bootstrapper.IsDesignMode Then
				Return False
			Else
				Return AcademicYear_AcademicYearLK?.Archive
			End If
		End Get
	End Property
#End Region
#End Region

#Region "AcademicYearTerm_AcademicYearTermLK"
	Private m_AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
	Public Property AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
		Get
			' The term ID is nullable, so an empty term resolves to Nothing before any parent or
			' list check, which also keeps the ID comparison below defined.
			If Not AcademicYearTerm.HasValue Then
				Return Nothing
			ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(AcademicYearTermViewModel) Then
'Get LK from ParentVM
				Return CType(ParentCollection.ParentUpdateableViewModel, AcademicYearTermViewModel).LKAcademicYearTermViewModel
			ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.AcademicYearTermLK Is Nothing Then
				Return Nothing
			ElseIf ParentCollection Is Nothing AndAlso AcademicYearTermLK Is Nothing Then
				Return Nothing
			Else
				If m_AcademicYearTerm_AcademicYearTermLK Is Nothing OrElse (m_AcademicYearTerm_AcademicYearTermLK.ID <> AcademicYearTerm) Then
					If ParentCollection IsNot Nothing Then
						For Each LKFCVM As LKAcademicYearTermViewModel In ParentCollection.AcademicYearTermLK
							If LKFCVM.ID = AcademicYearTerm Then
								m_AcademicYearTerm_AcademicYearTermLK = LKFCVM
								Exit For
							End If
						Next
					Else
						For Each LKFCVM As LKAcademicYearTermViewModel In AcademicYearTermLK
							If LKFCVM.ID = AcademicYearTerm Then
								m_AcademicYearTerm_AcademicYearTermLK = LKFCVM
								Exit For
							End If
						Next
					End If
				End If
				Return m_AcademicYearTerm_AcademicYearTermLK
			End If
		End Get
		Set(value As LKAcademicYearTermViewModel)
			m_AcademicYearTerm_AcademicYearTermLK = value
			' With a nullable ID, Nothing <> 3 gives Nothing rather than True, so the Is Nothing
			' test lets an empty term take the ID: term Nothing with lookup ID 3 gives Nothing Or
			' True, which is True, so the term becomes 3.
			If m_AcademicYearTerm_AcademicYearTermLK IsNot Nothing AndAlso (AcademicYearTerm <> m_AcademicYearTerm_AcademicYearTermLK.ID Or AcademicYearTerm Is Nothing) Then
				AcademicYearTerm = m_AcademicYearTerm_AcademicYearTermLK.ID
				If Attached Then
					ParentCollection.Modified = True
				Else
					Modified = True
				End If
			End If
		End Set
	End Property

#Region "AcademicYearTerm_DisplayName"
	Public ReadOnly Property AcademicYearTerm_DisplayName As String
		Get
			' Design mode shows a placeholder; at run time the text is Nothing when no term lookup
			' resolves.
			If Bootstrapper.IsDesignMode Then
				Return "(DisplayName)"
			Else
				Return AcademicYearTerm_AcademicYearTermLK?.DisplayName
			End If
		End Get
	End Property
#End Region

#End Region

End Class
