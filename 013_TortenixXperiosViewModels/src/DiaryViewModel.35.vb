' Loads the lookup lists that the diary view model binds to: academic years, terms, assessments,
' centres, consultation bookings and sessions, register keys, task results, teachers and teacher
' contracts. Each list is fetched in turn through its own proxy, wrapped item by item into a
' lookup view model, stored on the matching property, and announced with two property-change
' notifications. The fetches run one after another, each awaited before the next starts. A
' LookupsLoaded flag makes the fetching happen only on the first call, while
' LoadLookupsCompletedAsync runs on every call that completes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModel

	''' <summary>
	''' Returns True whenever it finishes. There is no Try block, so an exception from any proxy
	''' call propagates to the caller, and LoadLookupsCompletedAsync is then skipped.
	''' </summary>
	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		If Me.LookupsLoaded = False Then
			' The flag is set before the first await. A second call made while this one is still
			' awaiting skips the fetches, goes straight to LoadLookupsCompletedAsync, and may see
			' lists not yet assigned. If a fetch throws, the flag stays True, so later calls do
			' not load again.
			Me.LookupsLoaded = True

			' Each proxy is created just before its own lookup call and is used only for that
			' call.
			Dim Centre As CentreProxy = Nothing

			Dim ConsultationEventSession As ConsultationEventSessionProxy = Nothing
			Dim ConsultationEventBooking As ConsultationEventBookingProxy = Nothing

			Dim Teacher As TeacherProxy = Nothing
			Dim TeacherContract As TeacherContractProxy = Nothing

			Dim TaskResult As TaskResultProxy = Nothing
			Dim RegisterKey As RegisterKeyProxy = Nothing

			Dim AcademicYear As AcademicYearProxy = Nothing

			Dim AcademicYearTerm As AcademicYearTermProxy = Nothing

			Dim Assessment As AssessmentProxy = Nothing

			' Each lookup kind has three variables: the server reply, a reused view-model variable
			' for the current item, and the list being built.
			Dim AcademicYearReply As ServerLKModelListReplyContext(Of LKAcademicYearModel)
			Dim AcademicYearVM As LKAcademicYearViewModel
			Dim AcademicYearLK As List(Of LKAcademicYearViewModel)

			Dim AcademicYearTermReply As ServerLKModelListReplyContext(Of LKAcademicYearTermModel)
			Dim AcademicYearTermVM As LKAcademicYearTermViewModel
			Dim AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)

			Dim AssessmentReply As ServerLKModelListReplyContext(Of LKAssessmentModel)
			Dim AssessmentVM As LKAssessmentViewModel
			Dim AssessmentLK As List(Of LKAssessmentViewModel)

			Dim CentreReply As ServerLKModelListReplyContext(Of LKCentreModel)
			Dim CentreVM As LKCentreViewModel
			Dim CentreLK As List(Of LKCentreViewModel)

			Dim ConsultationEventBookingReply As ServerLKModelListReplyContext(Of LKConsultationEventBookingModel)
			Dim ConsultationEventBookingVM As LKConsultationEventBookingViewModel
			Dim ConsultationEventBookingLK As List(Of LKConsultationEventBookingViewModel)

			Dim ConsultationEventSessionReply As ServerLKModelListReplyContext(Of LKConsultationEventSessionModel)
			Dim ConsultationEventSessionVM As LKConsultationEventSessionViewModel
			Dim ConsultationEventSessionLK As List(Of LKConsultationEventSessionViewModel)

			Dim RegisterKeyReply As ServerLKModelListReplyContext(Of LKRegisterKeyModel)
			Dim RegisterKeyVM As LKRegisterKeyViewModel
			Dim RegisterKeyLK As List(Of LKRegisterKeyViewModel)

			Dim TaskResultReply As ServerLKModelListReplyContext(Of LKTaskResultModel)
			Dim TaskResultVM As LKTaskResultViewModel
			Dim TaskResultLK As List(Of LKTaskResultViewModel)

			Dim TeacherReply As ServerLKModelListReplyContext(Of LKTeacherModel)
			Dim TeacherVM As LKTeacherViewModel
			Dim TeacherLK As List(Of LKTeacherViewModel)

			Dim TeacherContractReply As ServerLKModelListReplyContext(Of LKTeacherContractModel)
			Dim TeacherContractVM As LKTeacherContractViewModel
			Dim TeacherContractLK As List(Of LKTeacherContractViewModel)

			' Every proxy receives the instance's UseMaster value and False as its second
			' argument.
			AcademicYear = New AcademicYearProxy(Me.UseMaster, False)
			' ConfigureAwait(False) lets the code after each await resume off the caller's
			' synchronization context. The property assignments and RaisePropertyChanged calls
			' that follow can therefore run on a thread-pool thread, and listeners must cope with
			' that.
			AcademicYearReply = Await AcademicYear.AcademicYearLookupAsync("").ConfigureAwait(False)
			' The list is filled locally and assigned to the property only when complete, so the
			' property never holds a half-built list.
			AcademicYearLK = New List(Of LKAcademicYearViewModel)
			If AcademicYearReply.Success = True Then
				' Order is kept one to one. A reply holding models A, B and C yields three view
				' models wrapping A, B and C in that order.
				For Each itm In AcademicYearReply.ModelList
					AcademicYearVM = New LKAcademicYearViewModel With {
						.LKAcademicYearModel = itm
					}
					AcademicYearLK.Add(AcademicYearVM)
				Next
				' The locally built list is assigned as is, so the property and this local refer
				' to the same list object.
				Me.AcademicYearLK = AcademicYearLK
			Else
				' A failed reply leaves the property as an empty list rather than Nothing.
				' Consumers can enumerate it either way.
				Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
			End If
			' The notifications name Available… and …_DisplayName rather than AcademicYearLK
			' itself. Bindings that listen only for AcademicYearLK receive no notification from
			' this method.
			Me.RaisePropertyChanged("AvailableAcademicYearLK")
			Me.RaisePropertyChanged("AcademicYear_DisplayName")

			AcademicYearTerm = New AcademicYearTermProxy(Me.UseMaster, False)
			AcademicYearTermReply = Await AcademicYearTerm.AcademicYearTermLookupAsync("").ConfigureAwait(False)
			AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
			If AcademicYearTermReply.Success = True Then
				For Each itm In AcademicYearTermReply.ModelList
					AcademicYearTermVM = New LKAcademicYearTermViewModel With {
						.LKAcademicYearTermModel = itm
					}
					AcademicYearTermLK.Add(AcademicYearTermVM)
				Next
				Me.AcademicYearTermLK = AcademicYearTermLK
			Else
				Me.AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
			End If
			' The same fetch, wrap, assign and notify sequence as for academic years, applied to
			' terms.
			Me.RaisePropertyChanged("AvailableAcademicYearTermLK")
			Me.RaisePropertyChanged("AcademicYearTerm_DisplayName")

			Assessment = New AssessmentProxy(Me.UseMaster, False)
			AssessmentReply = Await Assessment.AssessmentLookupAsync("").ConfigureAwait(False)
			AssessmentLK = New List(Of LKAssessmentViewModel)
			If AssessmentReply.Success = True Then
				For Each itm In AssessmentReply.ModelList
					AssessmentVM = New LKAssessmentViewModel With {
						.LKAssessmentModel = itm
					}
					AssessmentLK.Add(AssessmentVM)
				Next
				Me.AssessmentLK = AssessmentLK
			Else
				Me.AssessmentLK = New List(Of LKAssessmentViewModel)
			End If
			' Notification names are plain strings, so renaming a bound property without updating
			' the string silently stops the UI refresh.
			Me.RaisePropertyChanged("AvailableAssessmentLK")
			Me.RaisePropertyChanged("Assessment_DisplayName")

			Centre = New CentreProxy(Me.UseMaster, False)
			CentreReply = Await Centre.CentreLookupAsync("").ConfigureAwait(False)
			CentreLK = New List(Of LKCentreViewModel)
			If CentreReply.Success = True Then
				For Each itm In CentreReply.ModelList
					CentreVM = New LKCentreViewModel With {
						.LKCentreModel = itm
					}
					CentreLK.Add(CentreVM)
				Next
				Me.CentreLK = CentreLK
			Else
				Me.CentreLK = New List(Of LKCentreViewModel)
			End If
			Me.RaisePropertyChanged("AvailableCentreLK")
			' The display-name notification here is CentreID_DisplayName, not Centre_DisplayName.
			' The string must match the bound property's exact name.
			Me.RaisePropertyChanged("CentreID_DisplayName")

			ConsultationEventBooking = New ConsultationEventBookingProxy(Me.UseMaster, False)
			ConsultationEventBookingReply = Await ConsultationEventBooking.ConsultationEventBookingLookupAsync("").ConfigureAwait(False)
			ConsultationEventBookingLK = New List(Of LKConsultationEventBookingViewModel)
			If ConsultationEventBookingReply.Success = True Then
				For Each itm In ConsultationEventBookingReply.ModelList
					ConsultationEventBookingVM = New LKConsultationEventBookingViewModel With {
						.LKConsultationEventBookingModel = itm
					}
					ConsultationEventBookingLK.Add(ConsultationEventBookingVM)
				Next
				Me.ConsultationEventBookingLK = ConsultationEventBookingLK
			Else
				' On failure the booking list becomes empty. Any lookup that depends on it sees no
				' bookings rather than stale ones.
				Me.ConsultationEventBookingLK = New List(Of LKConsultationEventBookingViewModel)
			End If
			Me.RaisePropertyChanged("AvailableConsultationEventBookingLK")
			Me.RaisePropertyChanged("ConsultationEventBooking_DisplayName")

			ConsultationEventSession = New ConsultationEventSessionProxy(Me.UseMaster, False)
			ConsultationEventSessionReply = Await ConsultationEventSession.ConsultationEventSessionLookupAsync("").ConfigureAwait(False)
			ConsultationEventSessionLK = New List(Of LKConsultationEventSessionViewModel)
			If ConsultationEventSessionReply.Success = True Then
				For Each itm In ConsultationEventSessionReply.ModelList
					ConsultationEventSessionVM = New LKConsultationEventSessionViewModel With {
						.LKConsultationEventSessionModel = itm
					}
					ConsultationEventSessionLK.Add(ConsultationEventSessionVM)
				Next
				' Sessions are fetched after bookings. Each lookup is independent, so a failure in
				' one does not stop the others from being attempted.
				Me.ConsultationEventSessionLK = ConsultationEventSessionLK
			Else
				Me.ConsultationEventSessionLK = New List(Of LKConsultationEventSessionViewModel)
			End If
			Me.RaisePropertyChanged("AvailableConsultationEventSessionLK")
			Me.RaisePropertyChanged("ConsultationEventSession_DisplayName")

			RegisterKey = New RegisterKeyProxy(Me.UseMaster, False)
			RegisterKeyReply = Await RegisterKey.RegisterKeyLookupAsync("").ConfigureAwait(False)
			RegisterKeyLK = New List(Of LKRegisterKeyViewModel)
			If RegisterKeyReply.Success = True Then
				For Each itm In RegisterKeyReply.ModelList
					RegisterKeyVM = New LKRegisterKeyViewModel With {
						.LKRegisterKeyModel = itm
					}
					RegisterKeyLK.Add(RegisterKeyVM)
				Next
				Me.RegisterKeyLK = RegisterKeyLK
			Else
				Me.RegisterKeyLK = New List(Of LKRegisterKeyViewModel)
			End If
			Me.RaisePropertyChanged("AvailableRegisterKeyLK")
			Me.RaisePropertyChanged("RegisterKey_DisplayName")

			' Task results follow the same pattern. Their reply's Success flag alone decides
			' between the filled list and an empty one.
			TaskResult = New TaskResultProxy(Me.UseMaster, False)
			TaskResultReply = Await TaskResult.TaskResultLookupAsync("").ConfigureAwait(False)
			TaskResultLK = New List(Of LKTaskResultViewModel)
			If TaskResultReply.Success = True Then
				For Each itm In TaskResultReply.ModelList
					TaskResultVM = New LKTaskResultViewModel With {
						.LKTaskResultModel = itm
					}
					TaskResultLK.Add(TaskResultVM)
				Next
				Me.TaskResultLK = TaskResultLK
			Else
				Me.TaskResultLK = New List(Of LKTaskResultViewModel)
			End If
			Me.RaisePropertyChanged("AvailableTaskResultLK")
			Me.RaisePropertyChanged("TaskResult_DisplayName")

			Teacher = New TeacherProxy(Me.UseMaster, False)
			TeacherReply = Await Teacher.TeacherLookupAsync("").ConfigureAwait(False)
			TeacherLK = New List(Of LKTeacherViewModel)
			If TeacherReply.Success = True Then
				For Each itm In TeacherReply.ModelList
					TeacherVM = New LKTeacherViewModel With {
						.LKTeacherModel = itm
					}
					TeacherLK.Add(TeacherVM)
				Next
				Me.TeacherLK = TeacherLK
			Else
				Me.TeacherLK = New List(Of LKTeacherViewModel)
			End If
			Me.RaisePropertyChanged("AvailableTeacherLK")
			' As with centres, this uses the TeacherID_DisplayName name rather than
			' Teacher_DisplayName.
			Me.RaisePropertyChanged("TeacherID_DisplayName")

			TeacherContract = New TeacherContractProxy(Me.UseMaster, False)
			TeacherContractReply = Await TeacherContract.TeacherContractLookupAsync("").ConfigureAwait(False)
			TeacherContractLK = New List(Of LKTeacherContractViewModel)
			If TeacherContractReply.Success = True Then
				For Each itm In TeacherContractReply.ModelList
					TeacherContractVM = New LKTeacherContractViewModel With {
						.LKTeacherContractModel = itm
					}
					TeacherContractLK.Add(TeacherContractVM)
				Next
				Me.TeacherContractLK = TeacherContractLK
			Else
				Me.TeacherContractLK = New List(Of LKTeacherContractViewModel)
			End If
			Me.RaisePropertyChanged("AvailableTeacherContractLK")
			' This is the last lookup. Its notifications are raised before
			' LoadLookupsCompletedAsync runs, so that method sees every list already assigned on
			' the first call.
			Me.RaisePropertyChanged("TeacherContract_DisplayName")
		End If

		' Runs on every call that completes, including calls where the flag was already set.
		' Whatever it does must therefore tolerate repeated calls and lists that an overlapping
		' first call has not yet assigned.
		Await LoadLookupsCompletedAsync()
		Return True
	End Function
End Class
