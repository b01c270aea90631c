' Exposes the fields of the exam board centre, exam board grade and subject lookup records linked
' to an application line, each paired with a label and a visibility property. The grade and
' subject lookup properties turn the line's stored ID into a lookup view model. They check the
' parent record card first, then the parent collection's lookup list or the line's own list, and
' cache the match in a backing field until the ID changes. Every dependent field reads through the
' resolved lookup and returns a fixed value in design mode. A shared property builds a design-mode
' instance, and an async reader fetches the line's additional information XML through the proxy
' and raises change notifications.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.Core
Imports Zendevio.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy

Partial Public Class ApplicationLineViewModel

	Inherits ListModifyItemBaseViewModel

#Region "Common Field declarations"

#End Region

#Region " ExamCentre_Archive "

	''' <summary>
	''' Returns False in the designer or when ExamCentre_ExamBoardCentreLK resolves to Nothing;
	''' otherwise it returns that lookup's Archive flag.
	''' </summary>
	<VSEditor("tblExamBoardCentre", "Archive")>
	Public ReadOnly Property ExamCentre_Archive As Boolean
		Get
			If Bootstrapper.isDesignMode Then
				Return False

			Else
				Return If(ExamCentre_ExamBoardCentreLK Is Nothing, False, ExamCentre_ExamBoardCentreLK.Archive)

			End If

		End Get
	End Property

	Public ReadOnly Property ExamCentre_Archive_Label As String
		Get
			Dim lRet As String = ""
			' When UserGetLabelDsc reports no user-defined label, the label comes from
			' EnsembleViewModel.GetTextString keyed "Archive", with "Archive" as the default text.
			If Not UserGetLabelDsc("ExamCentre_Archive", lRet) Then
				lRet = EnsembleViewModel.GetTextString("Archive", "Archive")

			End If
			Return lRet

		End Get
	End Property

	Public ReadOnly Property ExamCentre_Archive_Visible As Boolean
		Get

			' The user code result decides visibility: 0 hides the field and 1 shows it. For 2,
			' this field is shown in view-only mode and in every other mode. Any other result
			' falls through to the final Return False.
			Select Case UserCodeCheckVisibility("ExamCentre_Archive")
				Case 0
					Return False
				Case 1
					Return True
				Case 2
					If ViewMode = TortenixCoreEnums.ViewModeEnum.viewonly Then
						Return True
					Else
						Return True
					End If

			End Select

			Return False

		End Get
	End Property

#End Region

#Region " ExamBoardGrade_ExamBoardGradeLK "

	Public Property ExamBoardGrade_ExamBoardGradeLK As ViewModels.LKExamBoardGradeViewModel
		Get

			' An empty ExamBoardGrade returns Nothing at once, without reading or changing the
			' cached backing field.
			Dim currentExamBoardGrade = Me.ExamBoardGrade

			If currentExamBoardGrade.HasValue = True Then

				' The type test is an exact match. Only a parent record card whose runtime type is
				' ExamBoardGradeViewModel hands back its own LKExamBoardGradeViewModel; a derived
				' type goes on to the list search.
				If Me.ParentCollection Is Nothing = False AndAlso
				  Me.ParentCollection.ParentRecordCardViewModel Is Nothing = False AndAlso
				  Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(ExamBoardGradeViewModel) Then
					Dim parentRC = DirectCast(Me.ParentCollection.ParentRecordCardViewModel, ExamBoardGradeViewModel)
					Return parentRC.LKExamBoardGradeViewModel

				ElseIf Me.ParentCollection Is Nothing = False AndAlso
				  Me.ParentCollection.ExamBoardGradeLK Is Nothing Then
					' The collection exists but has no ExamBoardGradeLK list, so returning here
					' keeps the loop below from enumerating Nothing.
					Return Nothing

				ElseIf Me.ParentCollection Is Nothing AndAlso Me.ExamBoardGradeLK Is Nothing Then
					' A detached line with no lookup list of its own likewise has nothing to
					' search.
					Return Nothing

				Else

					' The cached item is reused while its ID still equals ExamBoardGrade. For
					' example, if the cache holds grade A and ExamBoardGrade is now B, the cache
					' is cleared and the list is scanned for B. The first matching item wins, and
					' the cache stays Nothing if no item matches.
					If m_ExamBoardGrade_ExamBoardGradeLK Is Nothing OrElse m_ExamBoardGrade_ExamBoardGradeLK.ID <> Me.ExamBoardGrade Then
						m_ExamBoardGrade_ExamBoardGradeLK = Nothing
						'Look in the extra lookup tables

						If Me.ParentCollection Is Nothing = False Then
							'look in the parent collection lookup table
							For Each lItem In Me.ParentCollection.ExamBoardGradeLK
								If lItem.ID = Me.ExamBoardGrade Then
									m_ExamBoardGrade_ExamBoardGradeLK = lItem
									Exit For
								End If
							Next

						Else
							'look in the lookup table owned by this record
							For Each lItem In ExamBoardGradeLK
								If lItem.ID = Me.ExamBoardGrade Then
									m_ExamBoardGrade_ExamBoardGradeLK = lItem
									Exit For
								End If
							Next

						End If

					End If

					Return m_ExamBoardGrade_ExamBoardGradeLK

				End If
			Else
				Return Nothing

			End If

		End Get
		Set(ByVal value As ViewModels.LKExamBoardGradeViewModel)

			' The backing field takes the value even when it is Nothing. ExamBoardGrade and the
			' modified flags change only for a non-Nothing lookup.
			m_ExamBoardGrade_ExamBoardGradeLK = value

			' Comparing an empty nullable ExamBoardGrade yields Nothing, which does not count as
			' True. The explicit Is Nothing check is what lets a first selection be written.
			If m_ExamBoardGrade_ExamBoardGradeLK Is Nothing = False AndAlso (Me.ExamBoardGrade <> m_ExamBoardGrade_ExamBoardGradeLK.ID OrElse ExamBoardGrade Is Nothing) Then
				Me.ExamBoardGrade = m_ExamBoardGrade_ExamBoardGradeLK.ID

				' An attached line marks its parent collection as modified; a detached line marks
				' itself.
				If Attached Then
					Me.ParentCollection.Modified = True

				Else
					MyBase.Modified = True

				End If

			End If

		End Set

	End Property

	Public ReadOnly Property ExamBoardGrade_DisplayName As String
		Get

			' Like the other lookup-backed fields, this returns Nothing when no grade lookup
			' resolves, so the grade getter and its cache run on each read.
			If Bootstrapper.isDesignMode = True Then
				Return "(DisplayName)"
			ElseIf Me.ExamBoardGrade_ExamBoardGradeLK Is Nothing = False Then
				Return Me.ExamBoardGrade_ExamBoardGradeLK.DisplayName
			Else
				Return Nothing
			End If

		End Get
	End Property

	<VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
	Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc As String
		Get

			If Bootstrapper.isDesignMode = True Then
				Return "(ExamBoardGradeDsc Value)"
			ElseIf Me.ExamBoardGrade_ExamBoardGradeLK Is Nothing = False Then
				Return Me.ExamBoardGrade_ExamBoardGradeLK.ExamBoardGradeDsc
			Else
				Return Nothing
			End If

		End Get
	End Property

	Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Label As String
		Get
			Dim lRet As String = ""
			If Not UserGetLabelDsc("ExamBoardGrade_ExamBoardGradeDsc", lRet) Then
				lRet = EnsembleViewModel.GetTextString("ExamBoardGradeDsc", "Exam Board Grade")

			End If
			Return lRet

		End Get
	End Property

	Public ReadOnly Property ExamBoardGrade_ExamBoardGradeDsc_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoardGradeDsc")
				Case 0
					Return False
				Case 1
					Return True
				Case 2
					If ViewMode = TortenixCoreEnums.ViewModeEnum.viewonly Then
						' In view-only mode an empty description hides the field. VB string
						' equality treats Nothing as equal to "", so an unresolved grade is hidden
						' too.
						If ExamBoardGrade_ExamBoardGradeDsc = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

			End Select

			Return False

		End Get
	End Property

	<VSEditor("tblExamBoardGrade", "ExamBoard")>
	Public ReadOnly Property ExamBoardGrade_ExamBoard As Guid
		Get

			If Bootstrapper.isDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return If(ExamBoardGrade_ExamBoardGradeLK Is Nothing, Nothing, ExamBoardGrade_ExamBoardGradeLK.ExamBoard)

			End If

		End Get
	End Property

	Public ReadOnly Property ExamBoardGrade_ExamBoard_Label As String
		Get
			Dim lRet As String = ""
			If Not UserGetLabelDsc("ExamBoardGrade_ExamBoard", lRet) Then
				lRet = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")

			End If
			Return lRet

		End Get
	End Property

	Public ReadOnly Property ExamBoardGrade_ExamBoard_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility("ExamBoardGrade_ExamBoard")
				Case 0
					Return False
				Case 1
					Return True
				Case 2
					If ViewMode = TortenixCoreEnums.ViewModeEnum.viewonly Then
						Return True
					Else
						Return True
					End If

			End Select

			Return False

		End Get
	End Property

	<VSEditor("tblExamBoardGrade", "Archive")>
	Public ReadOnly Property ExamBoardGrade_Archive As Boolean
		Get

			If Bootstrapper.isDesignMode = True Then
				Return False
			Else
				' With no resolved grade, the If yields Nothing, which converts to False for a
				' Boolean property. This gives the same result as the explicit False used by the
				' other Archive properties.
				Return If(ExamBoardGrade_ExamBoardGradeLK Is Nothing, Nothing, ExamBoardGrade_ExamBoardGradeLK.Archive)

			End If

		End Get
	End Property

	Public ReadOnly Property ExamBoardGrade_Archive_Label As String
		Get
			Dim lRet As String = ""
			If Not UserGetLabelDsc("ExamBoardGrade_Archive", lRet) Then
				lRet = EnsembleViewModel.GetTextString("Archive", "Archive")

			End If
			Return lRet

		End Get
	End Property

	Public ReadOnly Property ExamBoardGrade_Archive_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility("ExamBoardGrade_Archive")
				Case 0
					Return False
				Case 1
					Return True
				Case 2
					If ViewMode = TortenixCoreEnums.ViewModeEnum.viewonly Then
						Return True
					Else
						Return True
					End If

			End Select

			Return False

		End Get
	End Property

#End Region

#Region " Subject_SubjectLK "

	''' <summary>
	''' Resolves Subject to a lookup view model by the same order and caching as
	''' ExamBoardGrade_ExamBoardGradeLK. The order is the parent SubjectViewModel record card first,
	''' then the collection's list or the line's own SubjectLK.
	''' </summary>
	Public Property Subject_SubjectLK As ViewModels.LKSubjectViewModel
		Get

			Dim currentSubject = Me.Subject

			If currentSubject.HasValue = True Then

				If Me.ParentCollection Is Nothing = False AndAlso
				  Me.ParentCollection.ParentRecordCardViewModel Is Nothing = False AndAlso
				  Me.ParentCollection.ParentRecordCardViewModel.GetType Is GetType(SubjectViewModel) Then
					Dim parentRC = DirectCast(Me.ParentCollection.ParentRecordCardViewModel, SubjectViewModel)
					Return parentRC.LKSubjectViewModel

				ElseIf Me.ParentCollection Is Nothing = False AndAlso
				  Me.ParentCollection.SubjectLK Is Nothing Then
					Return Nothing

				ElseIf Me.ParentCollection Is Nothing AndAlso Me.SubjectLK Is Nothing Then
					Return Nothing

				Else

					' A change of Subject since the last read invalidates the cache, so the linear
					' search runs again for the new ID.
					If m_Subject_SubjectLK Is Nothing OrElse m_Subject_SubjectLK.ID <> Me.Subject Then
						m_Subject_SubjectLK = Nothing
						'Look in the extra lookup tables

						If Me.ParentCollection Is Nothing = False Then
							'look in the parent collection lookup table
							For Each lItem In Me.ParentCollection.SubjectLK
								If lItem.ID = Me.Subject Then
									m_Subject_SubjectLK = lItem
									Exit For
								End If
							Next

						Else
							'look in the lookup table owned by this record
							For Each lItem In SubjectLK
								If lItem.ID = Me.Subject Then
									m_Subject_SubjectLK = lItem
									Exit For
								End If
							Next

						End If

					End If

					Return m_Subject_SubjectLK

				End If
			Else
				Return Nothing

			End If

		End Get
		Set(ByVal value As ViewModels.LKSubjectViewModel)

			m_Subject_SubjectLK = value

			' As with the grade setter, an unset Subject compares as Nothing, so the Is Nothing
			' check is needed for the first assignment.
			If m_Subject_SubjectLK Is Nothing = False AndAlso (Me.Subject <> m_Subject_SubjectLK.ID OrElse Subject Is Nothing) Then
				Me.Subject = m_Subject_SubjectLK.ID

				' The modified flag goes to the parent collection when attached and to the line
				' itself otherwise.
				If Attached Then
					Me.ParentCollection.Modified = True

				Else
					MyBase.Modified = True

				End If

			End If

		End Set

	End Property

	Public ReadOnly Property Subject_DisplayName As String
		Get

			If Bootstrapper.isDesignMode = True Then
				Return "(DisplayName)"
			ElseIf Me.Subject_SubjectLK Is Nothing = False Then
				Return Me.Subject_SubjectLK.DisplayName
			Else
				Return Nothing
			End If

		End Get
	End Property

	<VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
	Public ReadOnly Property Subject_SubjectDsc As String
		Get

			If Bootstrapper.isDesignMode = True Then
				Return "(SubjectDsc Value)"
			ElseIf Me.Subject_SubjectLK Is Nothing = False Then
				Return Me.Subject_SubjectLK.SubjectDsc
			Else
				Return Nothing
			End If

		End Get
	End Property

	Public ReadOnly Property Subject_SubjectDsc_Label As String
		Get
			Dim lRet As String = ""
			If Not UserGetLabelDsc("Subject_SubjectDsc", lRet) Then
				lRet = EnsembleViewModel.GetTextString("SubjectDsc", "Subject")

			End If
			Return lRet

		End Get
	End Property

	Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
				Case 0
					Return False
				Case 1
					Return True
				Case 2
					If ViewMode = TortenixCoreEnums.ViewModeEnum.viewonly Then
						' In view-only mode, a missing or empty subject description hides the
						' field.
						If Subject_SubjectDsc = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

			End Select

			Return False

		End Get
	End Property

	<VSEditor("tblSubject", "SubjectImage")>
	Public ReadOnly Property Subject_SubjectImage As Guid?
		Get

			If Bootstrapper.isDesignMode = True Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' SubjectImage is a nullable Guid, so an unresolved subject gives an empty value
				' here rather than a default Guid.
				Return If(Subject_SubjectLK Is Nothing, Nothing, Subject_SubjectLK.SubjectImage)

			End If

		End Get
	End Property

	Public ReadOnly Property Subject_SubjectImage_Label As String
		Get
			Dim lRet As String = ""
			If Not UserGetLabelDsc("Subject_SubjectImage", lRet) Then
				lRet = EnsembleViewModel.GetTextString("SubjectImage", "Subject Image")

			End If
			Return lRet

		End Get
	End Property

	Public ReadOnly Property Subject_SubjectImage_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility("Subject_SubjectImage")
				Case 0
					Return False
				Case 1
					Return True
				Case 2
					If ViewMode = TortenixCoreEnums.ViewModeEnum.viewonly Then
						' In view-only mode the image field is hidden when no image value is
						' present.
						If Subject_SubjectImage.HasValue = False Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If

			End Select

			Return False

		End Get
	End Property

	<VSEditor("tblSubject", "Archive")>
	Public ReadOnly Property Subject_Archive As Boolean
		Get

			If Bootstrapper.isDesignMode = True Then
				Return False

			Else
				' Returns False when no subject lookup resolves.
				Return If(Subject_SubjectLK Is Nothing, False, Subject_SubjectLK.Archive)

			End If

		End Get
	End Property

	Public ReadOnly Property Subject_Archive_Label As String
		Get
			Dim lRet As String = ""
			If Not UserGetLabelDsc("Subject_Archive", lRet) Then
				lRet = EnsembleViewModel.GetTextString("Archive", "Archive")

			End If
			Return lRet

		End Get
	End Property

	Public ReadOnly Property Subject_Archive_Visible As Boolean
		Get

			Select Case UserCodeCheckVisibility("Subject_Archive")
				Case 0
					Return False
				Case 1
					Return True
				Case 2
					If ViewMode = TortenixCoreEnums.ViewModeEnum.viewonly Then
						Return True
					Else
						Return True
					End If

			End Select

			Return False

		End Get
	End Property

#End Region

#Region " ApplicationLineViewModel_DesignMode "

	Public Shared ReadOnly Property ApplicationLineViewModel_DesignMode As ApplicationLineViewModel
		Get
			' Each read builds a new line with a fresh empty collection and a blank
			' ApplicationLineModel; nothing is cached between reads.
			Dim lApplicationLineVM As New ApplicationLineViewModel(New ApplicationLineViewModelCollection, True)
			Dim lApplicationLineModel As New Tortenix.Models.ApplicationLineModel
			lApplicationLineVM.ItemModelBase = lApplicationLineModel
			Return lApplicationLineVM

		End Get
	End Property

#End Region

	''' <summary>
	''' Async Sub runs without a caller being able to await it. AdditionalInformationXML_Reading
	''' stays True from the start of the proxy call until it completes, which lets other code see
	''' that a fetch is in progress.
	''' </summary>
	Private Async Sub ReadAdditionalInformationXML()
		ItemModel.AdditionalInformationXML_Reading = True

		Dim lPR As New ApplicationLineProxy
		Dim lRetVal = Await lPR.GetApplicationLineAdditionalInformationXMLAsync(ApplicationLine, False)

		' Only a successful reply marks the XML as read and stores the reply object. The three
		' dependent properties are then notified so that bound views refresh.
		If lRetVal.Success Then
			ItemModel.AdditionalInformationXML_Read = True
			ItemModel.AdditionalInformationXML = lRetVal.ReplyObject
			RaisePropertyChanged("AdditionalInformationXML")
			RaisePropertyChanged("AdditionalInformationXML_Visible")
			RaisePropertyChanged("AdditionalInformationXML_Formatted")
			PropertyModified("AdditionalInformationXML", "", False)
		Else
			' On failure the Read flag and the stored XML stay as they were, and the proxy's error
			' context is shown to the user.
			DisplayErrorMessage("Get ApplicationLine AdditionalInformationXML", lRetVal.ErrorContext, Nothing)
		End If

		' Cleared after both the success and the failure branches, so a later read can be started
		' again.
		ItemModel.AdditionalInformationXML_Reading = False

	End Sub

End Class
