' Fills the collection's lookup lists for ten related entities by awaiting one server lookup after
' another, wrapping each returned model in its matching lookup view model and storing the list in
' the collection's lookup property. After each assignment it raises change notifications for an
' "Available...LK" name and a "..._DisplayName" name so bound views can refresh. Each reply's
' Success flag decides between the wrapped list and a new empty list, so a failed lookup leaves an
' empty, non-null list rather than stopping the load. LookupsLoaded is set at the end so later
' calls return at once.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModelCollection
	Inherits ListBaseViewModelCollection(Of DiaryViewModel)

#Region "Lookup Data"
	''' <summary>
	''' Returns True on every path that completes; a failed lookup shows up only as an empty list,
	''' never as a False result.
	''' </summary>
	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		' Select Case True runs only the first case whose expression is True, so an already-loaded
		' collection returns before the dependency check is reached.
		Select Case True
			' Returns straight away, so lookups are fetched once per instance unless LookupsLoaded
			' is reset elsewhere.
			Case Me.LookupsLoaded : Return True
			' This case is empty: a dependency view model fetches nothing but still falls through
			' to set LookupsLoaded, so this method will not fetch its lookups on a later call
			' either.
			Case Me.IsDependancyViewModel
			' The ten lookups run one at a time, each awaited before the next starts. If any proxy
			' call throws, the exception leaves the method before LookupsLoaded is set, so a later
			' call starts the whole sequence again.
			Case Else
				' Every proxy is built from the collection's UseMaster value and False, and every
				' lookup is called with an empty string.
				Dim _AcademicYearReply As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await New AcademicYearProxy(Me.UseMaster, False).AcademicYearLookupAsync("")
				Dim _AcademicYearList As New List(Of LKAcademicYearViewModel)
				' Only a successful reply's ModelList is read; each model becomes one lookup view
				' model, in the order the server returned them.
				If _AcademicYearReply.Success Then
					For Each itm In _AcademicYearReply.ModelList
						_AcademicYearList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = itm})
					Next
					Me.AcademicYearLK = _AcademicYearList
				Else
					' A failed reply replaces any earlier list with a new empty one, so bindings
					' see no items instead of stale ones.
					Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
				End If
				' These names are plain strings, so renaming the bound properties means editing
				' these literals too, or the views will not refresh.
				Me.RaisePropertyChanged("AvailableAcademicYearLK")
				Me.RaisePropertyChanged("AcademicYear_DisplayName")

				Dim _AcademicYearTermReply As ServerLKModelListReplyContext(Of LKAcademicYearTermModel) = Await New AcademicYearTermProxy(Me.UseMaster, False).AcademicYearTermLookupAsync("")
				Dim _AcademicYearTermList As New List(Of LKAcademicYearTermViewModel)
				If _AcademicYearTermReply.Success Then
					For Each itm In _AcademicYearTermReply.ModelList
						_AcademicYearTermList.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = itm})
					Next
					Me.AcademicYearTermLK = _AcademicYearTermList
				Else
					Me.AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
				End If
				Me.RaisePropertyChanged("AvailableAcademicYearTermLK")
				Me.RaisePropertyChanged("AcademicYearTerm_DisplayName")

				Dim _AssessmentReply As ServerLKModelListReplyContext(Of LKAssessmentModel) = Await New AssessmentProxy(Me.UseMaster, False).AssessmentLookupAsync("")
				Dim _AssessmentList As New List(Of LKAssessmentViewModel)
				If _AssessmentReply.Success Then
					For Each itm In _AssessmentReply.ModelList
						_AssessmentList.Add(New LKAssessmentViewModel With {.LKAssessmentModel = itm})
					Next
					Me.AssessmentLK = _AssessmentList
				Else
					Me.AssessmentLK = New List(Of LKAssessmentViewModel)
				End If
				Me.RaisePropertyChanged("AvailableAssessmentLK")
				Me.RaisePropertyChanged("Assessment_DisplayName")

				Dim _CentreReply As ServerLKModelListReplyContext(Of LKCentreModel) = Await New CentreProxy(Me.UseMaster, False).CentreLookupAsync("")
				Dim _CentreList As New List(Of LKCentreViewModel)
				If _CentreReply.Success Then
					For Each vm In _CentreReply.ModelList
						_CentreList.Add(New LKCentreViewModel With {.LKCentreModel = vm})
					Next
					Me.CentreLK = _CentreList
				Else
					Me.CentreLK = New List(Of LKCentreViewModel)
				End If
				Me.RaisePropertyChanged("AvailableCentreLK")
				' The Centre and Teacher display-name strings end in "ID_DisplayName", unlike the
				' others; they must keep matching the actual property names.
				Me.RaisePropertyChanged("CentreID_DisplayName")

				Dim _ConsultationEventBookingReply As ServerLKModelListReplyContext(Of LKConsultationEventBookingModel) = Await New ConsultationEventBookingProxy(Me.UseMaster, False).ConsultationEventBookingLookupAsync("")
				Dim _ConsultationEventBookingList As New List(Of LKConsultationEventBookingViewModel)
				If _ConsultationEventBookingReply.Success Then
					For Each itm In _ConsultationEventBookingReply.ModelList
						_ConsultationEventBookingList.Add(New LKConsultationEventBookingViewModel With {.LKConsultationEventBookingModel = itm})
					Next
					Me.ConsultationEventBookingLK = _ConsultationEventBookingList
				Else
					Me.ConsultationEventBookingLK = New List(Of LKConsultationEventBookingViewModel)
				End If
				Me.RaisePropertyChanged("AvailableConsultationEventBookingLK")
				Me.RaisePropertyChanged("ConsultationEventBooking_DisplayName")

				Dim _ConsultationEventSessionReply As ServerLKModelListReplyContext(Of LKConsultationEventSessionModel) = Await New ConsultationEventSessionProxy(Me.UseMaster, False).ConsultationEventSessionLookupAsync("")
				Dim _ConsultationEventSessionList As New List(Of LKConsultationEventSessionViewModel)
				If _ConsultationEventSessionReply.Success Then
					For Each itm In _ConsultationEventSessionReply.ModelList
						_ConsultationEventSessionList.Add(New LKConsultationEventSessionViewModel With {.LKConsultationEventSessionModel = itm})
					Next
					Me.ConsultationEventSessionLK = _ConsultationEventSessionList
				Else
					Me.ConsultationEventSessionLK = New List(Of LKConsultationEventSessionViewModel)
				End If
				Me.RaisePropertyChanged("AvailableConsultationEventSessionLK")
				Me.RaisePropertyChanged("ConsultationEventSession_DisplayName")

				Dim _RegisterKeyReply As ServerLKModelListReplyContext(Of LKRegisterKeyModel) = Await New RegisterKeyProxy(Me.UseMaster, False).RegisterKeyLookupAsync("")
				Dim _RegisterKeyList As New List(Of LKRegisterKeyViewModel)
				If _RegisterKeyReply.Success Then
					For Each dvm In _RegisterKeyReply.ModelList
						_RegisterKeyList.Add(New LKRegisterKeyViewModel With {.LKRegisterKeyModel = dvm})
					Next
					Me.RegisterKeyLK = _RegisterKeyList
				Else
					Me.RegisterKeyLK = New List(Of LKRegisterKeyViewModel)
				End If
				Me.RaisePropertyChanged("AvailableRegisterKeyLK")
				Me.RaisePropertyChanged("RegisterKey_DisplayName")

				Dim _TaskResultReply As ServerLKModelListReplyContext(Of LKTaskResultModel) = Await New TaskResultProxy(Me.UseMaster, False).TaskResultLookupAsync("")
				Dim _TaskResultList As New List(Of LKTaskResultViewModel)
				If _TaskResultReply.Success Then
					For Each itm In _TaskResultReply.ModelList
						_TaskResultList.Add(New LKTaskResultViewModel With {.LKTaskResultModel = itm})
					Next
					Me.TaskResultLK = _TaskResultList
				Else
					Me.TaskResultLK = New List(Of LKTaskResultViewModel)
				End If
				Me.RaisePropertyChanged("AvailableTaskResultLK")
				Me.RaisePropertyChanged("TaskResult_DisplayName")

				Dim _TeacherReply As ServerLKModelListReplyContext(Of LKTeacherModel) = Await New TeacherProxy(Me.UseMaster, False).TeacherLookupAsync("")
				Dim _TeacherList As New List(Of LKTeacherViewModel)
				If _TeacherReply.Success Then
					For Each itm In _TeacherReply.ModelList
						_TeacherList.Add(New LKTeacherViewModel With {.LKTeacherModel = itm})
					Next
					Me.TeacherLK = _TeacherList
				Else
					Me.TeacherLK = New List(Of LKTeacherViewModel)
				End If
				Me.RaisePropertyChanged("AvailableTeacherLK")
				Me.RaisePropertyChanged("TeacherID_DisplayName")

				Dim _TeacherContractReply As ServerLKModelListReplyContext(Of LKTeacherContractModel) = Await New TeacherContractProxy(Me.UseMaster, False).TeacherContractLookupAsync("")
				Dim _TeacherContractList As New List(Of LKTeacherContractViewModel)
				If _TeacherContractReply.Success Then
					For Each Msg In _TeacherContractReply.ModelList
						_TeacherContractList.Add(New LKTeacherContractViewModel With {.LKTeacherContractModel = Msg})
					Next
					Me.TeacherContractLK = _TeacherContractList
				Else
					Me.TeacherContractLK = New List(Of LKTeacherContractViewModel)
				End If
				Me.RaisePropertyChanged("AvailableTeacherContractLK")
				Me.RaisePropertyChanged("TeacherContract_DisplayName")
		End Select
		' Set after the Select block, so it is reached for both the dependency case and a full
		' load, but not after an exception.
		Me.LookupsLoaded = True
		Return True
	End Function
#End Region
End Class
