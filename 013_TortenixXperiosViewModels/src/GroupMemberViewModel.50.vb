' Adds audition-invitation emailing, a fee-calculation request and item loading to the group
' member view model, plus a confirmation date. The invitation path loads the booker lookup first,
' then builds a pipe-delimited data string and queues it as a contact activity. Fee calculation
' goes through a GroupMemberProxy call, and the IsCalculating flag makes overlapping requests wait
' their turn.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy

Partial Public Class GroupMemberViewModel


#Region "Confirm"
	''' <summary>
	''' Defaults to the moment this instance is created, not when confirmation happens.
	''' </summary>
	Private _ConfirmOn As Date? = Date.Now
	Public Property ConfirmOn As Date?
		Get
			Return _ConfirmOn
		End Get
		Set(value As Date?)
			SetPropertyValue(_ConfirmOn, value)
		End Set
	End Property
#End Region

	Public Overrides Async Function SendConfirmationNotificationsAsync(BookingStartDate As String) As Task(Of ServerReplyContext)
		Dim rc As ServerReplyContext

		' The booker lookup must finish before LKBookerViewModel is read; its reply is what the
		' method returns, whether or not an email is queued.
		rc = Await LoadLookupBookerAsync()

		Dim BookersEmail = BookerViewModel.LKBookerViewModel.Email

		If BookersEmail <> "" Then

			Dim ContentType = MessageContentTemplateModel.MessageContentTypeEnum.eAuditionInvitationEmail

			Dim DaysInvitesOpen = Me.ServiceType_ServiceTypeLK.DaysInvitesOpen
			Dim InviteOpenPeriodText = Me.ServiceType_ServiceTypeLK.InviteOpenPeriodText

			' Each setting on the service type overrides the configuration when non-empty; the
			' sender falls back further to the current user's email.
			Dim _EnquiryTelNo = If(ServiceType_ServiceTypeLK.EnquiryTelNo = "", XperiosViewModel.CurrentConfiguration.EnquiryTelNo, ServiceType_ServiceTypeLK.EnquiryTelNo)
			Dim _FromEmail = If(ServiceType_ServiceTypeLK.FromEmail = "", If(XperiosViewModel.CurrentConfiguration.FromEmail = "", XperiosViewModel.CurrentUser.ContactModel.Email, XperiosViewModel.CurrentConfiguration.FromEmail), ServiceType_ServiceTypeLK.FromEmail)
			Dim _ReplyEmail = If(ServiceType_ServiceTypeLK.ReplyEmail = "", XperiosViewModel.CurrentConfiguration.ReplyEmail, ServiceType_ServiceTypeLK.ReplyEmail)

			Dim Subject = $"Audition for {GroupID_DisplayName} Members"

			Dim BookerHasTitle = BookerViewModel.LKBookerViewModel.FirstName
			' A first name shorter than two characters, such as "J", is replaced by title and
			' surname, giving "Mr Smith".
			If BookerHasTitle.Length < 2 Then BookerHasTitle = BookerViewModel.LKBookerViewModel.Title & " " & BookerViewModel.LKBookerViewModel.LastName

			Dim OnBehalfOf As String = ""
			If Booker <> PupilID Then OnBehalfOf = $"on behalf of {PupilID_FirstName}"

			Dim xPortalLink = WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomer.CustomerPrefix)

			' Eight fields are joined with "|" in this fixed order, with empty OnBehalfOf kept as
			' an empty slot.
			Dim bk As String = $"{BookerHasTitle}|{GroupID_DisplayName}|{OnBehalfOf}|{BookingStartDate}|{xPortalLink}|{XperiosViewModel.CurrentConfiguration.BusinessName}|{_ReplyEmail}|{_EnquiryTelNo}"

			Await ParentCollection.ContactActivityViewModelCollection.AddContactActivityViewModelAsync(XperiosViewModel.CurrentUser.UserID, _FromEmail, BookersEmail, Subject, ContentType, PupilID.Value, Booker, Nothing, bk, 0, Nothing, Nothing, Nothing)
		End If


		Return rc
	End Function


#Region "Calculated Calculation Fields"
	Public Overloads Async Function RequestItemCalculationAsync() As Task(Of ServerReplyContext)

		' Without rate, debtor and pupil, nothing is calculated and an empty reply returns.
		If ActivityRate.HasValue AndAlso Debtor.HasValue AndAlso PupilID.HasValue Then

			' Polls every 500 ms while another calculation holds the flag; every exit below clears
			' it, otherwise later calls would wait forever.
			While IsCalculating
				Await Task.Delay(500)
			End While

			IsCalculating = True

			Dim rc As New ServerReplyContext

			Using dp As New GroupMemberProxy
				Dim rco = Await dp.CalculateGroupMembershipFee(ItemModel, XperiosViewModel.CurrentCustomer.PaymentProvider, StartDate.Value, CalculationAcademicYearTerm, VATCode, ServiceType, False)
				If rco.Success Then
					Me.CalculationInfoModel = rco.ReplyObject
					Me.InvoiceNarrative = Me.Narrative & " - " & CalculationInfoModel.CalcDescription
				Else
					Me.IsCalculating = False
					Return rco.ToServerReplyContext
				End If
			End Using

			Me.Modified = True
			Me.RefreshFinancialDisplay()
			Me.RefreshToolBar(False)

			Me.IsCalculating = False

			Return rc
		Else
			Return New ServerReplyContext
		End If

	End Function


#End Region

#Region "Return Collections"

#End Region

#Region "Process"
	Public Async Function GetItemAsync() As Task(Of ServerReplyContext)

		' Fetches with ID 0 only when no model is loaded yet.
		If ItemModel Is Nothing Then
			Return Await GetItemAsync(0)
		Else
			Return New ServerReplyContext
		End If
	End Function

	Public Overrides Async Function ReloadItemAsync(IncludeDependantsMask As Integer) As Task(Of ServerReplyContext)
		' Reloads the current record by its GroupMemberID.
		Return Await GetItemAsync(GroupMemberID, IncludeDependantsMask)
	End Function



#End Region


End Class
