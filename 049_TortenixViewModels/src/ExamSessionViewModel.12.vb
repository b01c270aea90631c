' Saves and loads an exam session's applicants, its image and a voucher step, and builds mail to
' the selected applicants. AfterUpdateUserCode chains the applicant update, UpdateMediaData and
' UpdateVoucherCollectionAsync. GetMediaData reads the image bytes from blob storage by customer
' number and session ID, then clears the change flags. UpdateMediaData writes the bytes back only
' when MediaHasChanged is set. SendMail loads each selected applicant's debtor details, then hands
' a filled MailViewModel to the view loader.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy

Partial Public Class ExamSessionViewModel
	Inherits RecordCardBaseViewModel(Of ExamSessionModel)

#Region " Page Elements "

	Private Enum TabIndexEnum
		tabDetail
		tabApplicants
		tabInstructions
		tabCatalogue
		tabStatistics
		' The names the tool bar checks use: the applicants' tab holds their history and their
		' finance.
		dlExamSessionApplicant_Historic = tabApplicants
		dlFinanceManager = tabApplicants
	End Enum

#End Region

#Region " Public Functions "

	''' <summary>
	''' The last step of a saved exam session, for its vouchers. V5 keeps no voucher collection on
	''' an exam session, so there is nothing to save and the step succeeds.
	''' </summary>
	Private Function UpdateVoucherCollectionAsync() As Task(Of ServerReplyContext)
		Return Task.FromResult(New ServerReplyContext)
	End Function

	Public Overrides Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)

		Dim serverContext As New ServerReplyContext

		With Me
			' Each later step runs only if the reply so far reports Success, so the first failing
			' reply is returned and the remaining steps are skipped.
			If .ExamSessionApplicantViewModelCollection IsNot Nothing Then
				serverContext = Await .ExamSessionApplicantViewModelCollection.UpdateApplicantsAsync()
			End If

			If serverContext.Success Then
				serverContext = Await .UpdateMediaData
			End If

			If serverContext.Success Then
				Return Await .UpdateVoucherCollectionAsync
			End If

		End With

		Return serverContext

	End Function

	Private Async Function GetMediaData() As Task

		With Me

			If .ImageExists Then

				Dim storeManagerProxy As New AzureBlobManagerProxy
				' The blob is found by the TestData account, the current customer number, the
				' "Media/ExamSession" folder and the session ID as its name, so each session maps
				' to one blob name.
				Dim serverObjectContext = Await storeManagerProxy.ReadByteArrayAsync(AzureStoreAccountEnum.TestData, EnsembleViewModel.CurrentCustomer.CustomerNo, "Media/ExamSession", .ID.ToString)

				If serverObjectContext.Success Then
					.MediaData = serverObjectContext.ReplyObject
				Else
					' On a failed read MediaData keeps its earlier value, but the flags below are
					' still reset.
					DisplayErrorMessage("Get Media Data", serverObjectContext.ErrorContext)
				End If
			Else
				.MediaData = Nothing
			End If

			' Resetting these makes the loaded image the unchanged baseline, so a following save
			' does not upload it again and the card does not show as modified.
			.MediaHasChanged = False
			.ItemModel.AcceptAllChanges()
			.Modified = False

		End With

	End Function

	Private Async Function UpdateMediaData() As Task(Of ServerReplyContext)

		Dim serverContext As New ServerReplyContext

		With Me

			' With no change, the new ServerReplyContext is returned as it is. After a change, a
			' Nothing MediaData deletes the blob; otherwise the bytes replace any existing blob.
			If .MediaHasChanged Then
				Dim storeManagerProxy As New AzureBlobManagerProxy
				If .MediaData Is Nothing Then
					serverContext = Await storeManagerProxy.DeleteBlobAsync(AzureStoreAccountEnum.TestData, EnsembleViewModel.CurrentCustomer.CustomerNo, "Media/ExamSession", .ID.ToString)
				Else
					serverContext = Await storeManagerProxy.SaveByteArrayAsync(AzureStoreAccountEnum.TestData, EnsembleViewModel.CurrentCustomer.CustomerNo, "Media/ExamSession", .ID.ToString, .MediaData, .ContentType, BlobCreateOptionEnum.ReplaceIfExists)
				End If
			End If

		End With

		Return serverContext

	End Function

#Region " Send Mail "

	Private Async Function SendMail() As Task

		Dim Mail As MailViewModel
		' The sender is taken from the service type first, then the configuration, then the
		' current user's email. An empty string counts as unset. The reply address falls back only
		' to the configuration.
		Dim FromEmail As String = IIf(ServiceType_ServiceTypeLK.FromEmail = "", IIf(EnsembleViewModel.CurrentConfiguration.FromEmail = "", EnsembleViewModel.CurrentUser.ContactModel.Email, EnsembleViewModel.CurrentConfiguration.FromEmail), ServiceType_ServiceTypeLK.FromEmail)
		Dim ReplyEmail As String = IIf(ServiceType_ServiceTypeLK.ReplyEmail = "", EnsembleViewModel.CurrentConfiguration.ReplyEmail, ServiceType_ServiceTypeLK.ReplyEmail)

		Mail = New MailViewModel
		Mail.FromEmail = FromEmail
		Mail.ReplyEmail = ReplyEmail

		' The progress total is twice the selection count because each applicant advances progress
		' once in each of the two loops, e.g. 3 selected gives 6 steps.
		Using uow As New UnitOfScreenUpdate(ParentRecordCardViewModel, "Prepare Mail", ExamSessionApplicantViewModelCollection.SelectedViewModelList.Count * 2, 100)

			If ExamSessionApplicantViewModelCollection.SelectedViewModelList.Count > 1 Then
				Mail.RecipientMode = MailViewModel.RecipientModeEnum.List
			Else
				Mail.RecipientMode = MailViewModel.RecipientModeEnum.Normal
			End If

			For Each ApplicantViewModel As ExamSessionApplicantViewModel In ExamSessionApplicantViewModelCollection.SelectedViewModelList
				Await ApplicantViewModel.LoadDebtorAsync()
				Await uow.IncrementProgressAsync(1)
			Next

			' Recipients are added in order of debtor last name. The lambda takes Object, so
			' Debtor_LastName is resolved late-bound.
			For Each ApplicantViewModel As ExamSessionApplicantViewModel In ExamSessionApplicantViewModelCollection.SelectedViewModelList.OrderBy(Function(x As Object) x.Debtor_LastName)
				Await ApplicantViewModel.LoadDebtorAsync()
				Mail.MailRecipients.Add(New CommunicationInfo With {.ContactID = ApplicantViewModel.Debtor,
														 .Email = ApplicantViewModel.Debtor_Email,
														 .Individual = True,
														 .Title = ApplicantViewModel.Debtor_Title,
														 .FirstName = ApplicantViewModel.Debtor_FirstName,
														 .ContactName = ApplicantViewModel.Debtor_LastName,
														 .Mobile = ApplicantViewModel.Debtor_Mobile1,
														 .IsSelected = True})
				Await uow.IncrementProgressAsync(1)
			Next
		End Using

		' The mail is handed on only after the Using block has disposed the progress scope.
		CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).SendMail(Mail)

	End Function

#End Region

#End Region

#Region " Public Enumerations "

	Public Enum vmExamSessionListLookupEnum
		DiscountCode
		LeaveReason
	End Enum

#End Region

End Class
