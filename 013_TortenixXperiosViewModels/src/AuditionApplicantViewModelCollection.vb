' Provides the collection-level view model for audition applicant records, built on the shared
' pupil activity collection. Each column-label property resolves its header text in two tiers: a
' user-defined label through UserGetLabelDsc first, then XperiosLanguage.GetLanguageString with
' the field key and an English default. IncrementUpdateStages lets the root view model count this
' collection as one pending update stage whenever any loaded item carries changes.
' LoadDependantListAsync feeds server models into item view models, reusing any already present
' with a matching ID. GetLookupItemAsync builds a single item from a lookup fetched through the
' data proxy and makes it the current list item.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class AuditionApplicantViewModelCollection
	Inherits PupilActivityViewModelCollection



	''' <summary>
	''' All three arguments go straight to the base collection; IsDependancyViewModel is True unless
	''' the caller passes False.
	''' </summary>
	Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
		MyBase.New(RootViewModel, ParentViewModel, IsDependancyViewModel)

	End Sub

#Region "Check User Labels"
	''' <summary>
	''' Every label property below follows the same two-tier rule: when UserGetLabelDsc returns
	''' True, whatever _strResult holds after that call is returned unchanged; when it returns
	''' False, the language lookup for the key supplies the text, with the quoted English string as
	''' its default.
	''' </summary>
	Public ReadOnly Property AdditionalInformationForm_ColLabel() As String
		Get
			' Starting from an empty string means the result is defined before either lookup runs.
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("AdditionalInformationForm", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property AdditionalInformationXML_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("AdditionalInformationXML", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property ApplicationDateTime_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("ApplicationDateTime", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property ApplicationRef_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("ApplicationRef", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
			End If

			Return _strResult
		End Get
	End Property
	''' <summary>
	''' Key and default are the same word here, so the language lookup and the English default give
	''' identical text unless a translation exists.
	''' </summary>
	Public ReadOnly Property Audition_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Audition", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Audition", "Audition")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property AuditionApplicant_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("AuditionApplicant", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property AuditionResultXML_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("AuditionResultXML", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("AuditionResultXML", "Audition Result XML")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property Booker_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Booker", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Booker", "Booker")
			End If

			Return _strResult
		End Get
	End Property
	''' <summary>
	''' The numbered bursary labels each use their own key, so Bursary1 and Bursary2 can be
	''' relabelled separately.
	''' </summary>
	Public ReadOnly Property Bursary1_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Bursary1", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property Bursary1Amt_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Bursary1Amt", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property Bursary2_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Bursary2", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property Bursary2Amt_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Bursary2Amt", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property ChangeRequestDate_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("ChangeRequestDate", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property ChangeRequestInfo_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("ChangeRequestInfo", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property Debtor_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Debtor", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			End If

			Return _strResult
		End Get
	End Property
	''' <summary>
	''' This column and DiscountDsc below share the English default "Discount", so both headers read
	''' the same until one is overridden by a user label or a translation.
	''' </summary>
	Public ReadOnly Property Discount_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Discount", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Discount", "Discount")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property DiscountCodeID_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("DiscountCodeID", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property DiscountDsc_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("DiscountDsc", _strResult)) Then
				' The key is DiscountDsc but the default is "Discount", not "Discount Dsc",
				' matching the Discount column's text.
				_strResult = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property Experience_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Experience", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Experience", "Experience")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property FinishDate_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("FinishDate", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property InterestSource_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("InterestSource", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property InvoiceTransID_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("InvoiceTransID", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property LeaveReason_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("LeaveReason", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property LeaveReasonInfo_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("LeaveReasonInfo", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property LeaveRequestDate_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("LeaveRequestDate", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property LeaveRequestInfo_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("LeaveRequestInfo", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property Narrative_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Narrative", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
			End If

			Return _strResult
		End Get
	End Property
	''' <summary>
	''' A user label can rename this ID column while the key stays "PupilID".
	''' </summary>
	Public ReadOnly Property PupilID_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("PupilID", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property Reason_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Reason", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Reason", "Reason")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property Subsidy_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Subsidy", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property Tags_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("Tags", _strResult)) Then
				_strResult = XperiosLanguage.GetLanguageString("Tags", "Tags")
			End If

			Return _strResult
		End Get
	End Property
	Public ReadOnly Property VATCode_ColLabel() As String
		Get
			Dim _strResult As String = ""

			If (Not Me.UserGetLabelDsc("VATCode", _strResult)) Then
				' The default keeps no space ("VATCode"), unlike the spaced defaults of the other
				' multi-word keys.
				_strResult = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			End If

			Return _strResult
		End Get
	End Property
#End Region

	''' <summary>
	''' Raises the root's stage count by at most one per call, however many items changed. For
	''' example, with five loaded items of which two are modified, the filter counts 2, which is not
	''' 0, so UpdateStages rises by exactly 1.
	''' </summary>
	Public Sub IncrementUpdateStages()
		' Without a root view model there is no counter to raise, so nothing happens.
		If (Me.RootViewModel IsNot Nothing) Then
			' Items whose ItemModelBase is Nothing are filtered out before
			' IsAddedOrModifiedOrDeleted is called, so a view model with no model neither throws
			' nor counts as a change.
			If (Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0) Then
				Me.RootViewModel.UpdateStages += 1
			End If
		End If
	End Sub

	''' <summary>
	''' Overloads adds a version typed to AuditionApplicantModel lists alongside the base member. An
	''' empty ItemList finishes at once with no calls. Items are handled one at a time: each awaits
	''' both steps before the next begins.
	''' </summary>
	Public Overloads Async Function LoadDependantListAsync(ByVal ItemList As List(Of AuditionApplicantModel)) As Threading.Tasks.Task
		For Each objNextItemModel In ItemList
			' Matches on the model's AuditionApplicant value against each view model's ID, so a
			' record already loaded gets its model replaced instead of a second view model being
			' created.
			Dim _objItemViewModel As AuditionApplicantViewModel = Me.VmList.Where(Function(x) x.ID = objNextItemModel.AuditionApplicant).FirstOrDefault

			If (_objItemViewModel Is Nothing) Then
				' A new item view model is made with this collection as its owner and the model as
				' its data, and no lookup model is passed in.
				_objItemViewModel = New AuditionApplicantViewModel(Me, True, objNextItemModel, Nothing, False)
			Else
				' Assigning ItemModel on the existing view model keeps its identity, so anything
				' already bound to it stays bound.
				_objItemViewModel.ItemModel = objNextItemModel
			End If
			' Data load initialisation runs before GetLinkedTablesAsync, so the linked tables are
			' fetched for a view model that is already initialised.
			Await _objItemViewModel.InitialiseDataloadAsync()
			Await _objItemViewModel.GetLinkedTablesAsync()
		Next
	End Function

#Region "Loaded List Management"
	''' <summary>
	''' Shadows hides the base member of the same name, so a call made through a
	''' PupilActivityViewModelCollection reference reaches the base version, not this one. The reply
	''' context carries either the new view model or the server's error.
	''' </summary>
	Public Shadows Async Function GetLookupItemAsync(ByVal ID As Guid) As Threading.Tasks.Task(Of ServerObjectReplyContext(Of AuditionApplicantViewModel))
		Dim _srvContext As New ServerObjectReplyContext(Of AuditionApplicantViewModel)

		' The Using block disposes the proxy on every exit path, the early error return included.
		Using _dp As New DataProxy.AuditionApplicantProxy(Me.UseMaster, False)
			Dim _srvLookupContext As ServerLKModelReplyContext(Of LKAuditionApplicantModel) = Await _dp.AuditionApplicantLookupItemAsync(ID)

			' On failure the server's error context is copied into the reply and the method
			' returns before any view model is built, so ReplyObject is left unset and the current
			' item stays as it was.
			If (_srvLookupContext.Success = False) Then
				_srvContext.SetError(_srvLookupContext.ErrorContext, "")
				Return _srvContext
			End If

			' The item is built from the lookup model alone, wrapped in an
			' LKAuditionApplicantViewModel, and its full item model is passed as Nothing.
			Dim _NewChildVM As New AuditionApplicantViewModel(Me, True, Nothing, New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = _srvLookupContext.Model}, False)
			Dim _srvInitVMContext As ServerReplyContext = Await _NewChildVM.InitialiseDataloadAsync()

			' The reply object is set before SetCurrentListItemAsync runs, so the caller gets the
			' same instance that becomes the current item.
			_srvContext.ReplyObject = _NewChildVM

			' This call is awaited inside the Using block, so the proxy is disposed only after the
			' new item has been made current.
			Await Me.SetCurrentListItemAsync(_NewChildVM)
		End Using

		Return _srvContext
	End Function

#End Region

End Class
