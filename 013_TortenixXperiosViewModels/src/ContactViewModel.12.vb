' Sends a contact's pending change through a ContactProxy and, in one overload, keeps a lookup
' collection in step with it; it also loads the business type lookup once per instance.
' ItemModel's flags pick the path: an added or modified record is copied into a new ContactModel
' and sent with UpdateContactToSyncAsync, and a deleted record is sent with
' DeleteContactToSyncAsync. When a lookup collection is supplied, a save is followed by a fresh
' lookup read that appends or replaces an entry, while a delete removes the entry before the proxy
' delete is sent. LoadLookupsAsync relies on the LookupsLoaded flag, so the server fetch happens
' only on the first call.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports VelneNor.SDK
Imports System.Runtime.CompilerServices
Imports System.Data.Common
Imports SkiaSharp
Imports HtmlAgilityPack

Partial Public Class ContactViewModel
	Implements IActivityServiceViewModel

#Region " Overides "

	''' <summary>
	''' WasAddedOrModified is tested before WasDeleted. When neither flag is set, the method does
	''' nothing, and the proxy and collection are left untouched.
	''' </summary>
	Public Async Function UpdateLKDataAsync(ByVal ContactProxy As ContactProxy, ByVal LKContactViewModelCollection As LKContactViewModelCollection) As Task


		If ItemModel.WasAddedOrModified Then
			' Builds a new model from the view model's current values, so the proxy gets a
			' snapshot taken at this moment. Later edits to the view model do not reach this
			' ContactModel.
			Dim ContactModel As New ContactModel With {
						.ContactID = Me.ContactID,
						.ContactName = Me.ContactName,
						.Individual = Me.Individual,
						.Title = Me.Title,
						.FirstName = Me.FirstName,
						.MiddleName = Me.MiddleName,
						.LastName = Me.LastName,
						.KnownAs = Me.KnownAs,
						.Email = Me.Email,
						.WorkEmail = Me.WorkEmail,
						.WebSiteURL = Me.WebSiteURL,
						.FinanceEmail = Me.FinanceEmail,
						.LandLine1 = Me.LandLine1,
						.LandLine2 = Me.LandLine2,
						.Mobile1 = Me.Mobile1,
						.Mobile2 = Me.Mobile2,
						.AddressLine1 = Me.AddressLine1,
						.AddressLine2 = Me.AddressLine2,
						.Town = Me.Town,
						.County = Me.County,
						.PostCode = Me.PostCode,
						.CountryCode = Me.CountryCode,
						.CreatedDate = Me.CreatedDate,
						.ActiveToDate = Me.ActiveToDate}

			' Add Foreign Keys...
			ContactModel.ContactCategory = Me.ContactCategory
			ContactModel.ContactCategoryNonArchived = Me.ContactCategoryNonArchived
			ContactModel.Notes = Me.Notes
			ContactModel.ZendevioContactID = Me.ZendevioContactID
			ContactModel.BusinessType = Me.BusinessType
			ContactModel.Longitude = Me.Longitude
			ContactModel.Latitude = Me.Latitude
			ContactModel.BlockAllCommunication = Me.BlockAllCommunication
			ContactModel.CardProviderAccountID = Me.CardProviderAccountID
			ContactModel.Tags = Me.Tags
			ContactModel.ExternalCalendarURL = Me.ExternalCalendarURL
			ContactModel.DiaryExportIsValid = Me.DiaryExportIsValid
			ContactModel.ConsentToMarketing = Me.ConsentToMarketing
			ContactModel.ConsentToEmailGiven = Me.ConsentToEmailGiven
			ContactModel.ConsentToSMSGiven = Me.ConsentToSMSGiven
			ContactModel.ConsentToMailGiven = Me.ConsentToMailGiven
			ContactModel.ConsentToPhoneGiven = Me.ConsentToPhoneGiven
			ContactModel.ConsentToShareToPartners = Me.ConsentToShareToPartners
			ContactModel.CommunicationsToken = Me.CommunicationsToken
			ContactModel.Archive = Me.Archive
			ContactModel.AnonymisedDate = Me.AnonymisedDate

			' The save is awaited before the lookup read below, so ContactLookupItemAsync runs
			' only after UpdateContactToSyncAsync has completed.
			Await ContactProxy.UpdateContactToSyncAsync(True, ContactModel)

			' Note update to local database can remain a purely sync process...

			If LKContactViewModelCollection IsNot Nothing Then


				' If this reply fails or carries no model, the collection is left as it was, even
				' though the contact itself has already been sent.
				Dim LKContactModelReplayContext = Await ContactProxy.ContactLookupItemAsync(ContactID)
				If LKContactModelReplayContext.Success AndAlso LKContactModelReplayContext.Model IsNot Nothing Then
					Dim LKContactModel As LKContactModel = LKContactModelReplayContext.Model

					' A new record gets a new entry appended to VMLK, which is then made current.
					' A modified record instead has its existing entry updated.
					If ItemModel.WasAdded Then

						' Add new LKModel to Collection.....
						If LKContactViewModelCollection.VMLK IsNot Nothing Then
							Dim LKContactViewModel As New LKContactViewModel With {.LKContactModel = LKContactModel}
							LKContactViewModelCollection.VMLK.Add(LKContactViewModel)

							' Select this most recent addition...
							Await LKContactViewModelCollection.SetCurrentLKViewModelAsync(LKContactViewModel)
						End If
						' Record is being added....
					Else
						' Record is being modified...

						' find existing LKModel in Collection and update it....

						If LKContactViewModelCollection IsNot Nothing AndAlso LKContactViewModelCollection.VMLK IsNot Nothing Then
							' Matches on the view model's ID, whereas the delete branch matches on
							' LKContactModel.ContactID. If nothing matches, the refreshed lookup
							' model is discarded and no entry is added.
							Dim LKContactViewModel As LKContactViewModel = LKContactViewModelCollection.VMLK.
								Where(Function(X) X.ID = ContactID).FirstOrDefault
							If LKContactViewModel IsNot Nothing Then
								' Replacing the model on the existing view model keeps that
								' entry's place in VMLK instead of removing and re-adding it.
								LKContactViewModel.LKContactModel = LKContactModel
							End If
						End If
					End If

				End If

			End If

		ElseIf ItemModel.WasDeleted Then
			' delete from any LK Collection as well...

			Dim LKViewModel As LKContactViewModel = Nothing
			If LKContactViewModelCollection IsNot Nothing Then
				' Takes the first entry whose lookup ContactID equals this contact's. The
				' match is found before anything is removed.
				LKViewModel = LKContactViewModelCollection.VMLK.
					Where(Function(X) X.LKContactModel.ContactID = Me.ContactID).FirstOrDefault

				If LKViewModel IsNot Nothing Then
					Dim NewSelectedLKModel As LKContactModel = LKViewModel.LKContactModel

					LKContactViewModelCollection.VMLK.Remove(LKViewModel)
					' The filtered view is checked after the removal. With nothing left visible,
					' the current item is cleared. Otherwise SetSelectedAsync is called with -1.
					If LKContactViewModelCollection.VMFilteredLK.Count = 0 Then
						' Clear Selected....
						Await LKContactViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
					Else
						Await LKContactViewModelCollection.SetSelectedAsync(-1)
					End If
				End If
			End If


			' would CASCADE delete hit the database here anyway ????
			Await ContactProxy.DeleteContactToSyncAsync(True, ContactID)

		End If
	End Function
	''' <summary>
	''' Same save and delete as the overload above, but no lookup collection is read or changed, so
	''' callers holding a lookup list must refresh it themselves.
	''' </summary>
	Public Async Function UpdateLKDataAsync(ByVal ContactProxy As ContactProxy) As Task

		If ItemModel.WasAddedOrModified Then
			Dim ContactModel As New ContactModel With {
			.ContactID = Me.ContactID,
			.ContactName = Me.ContactName,
			.Individual = Me.Individual,
			.Title = Me.Title,
			.FirstName = Me.FirstName,
			.MiddleName = Me.MiddleName,
			.LastName = Me.LastName,
			.KnownAs = Me.KnownAs,
			.Email = Me.Email,
			.WorkEmail = Me.WorkEmail,
			.WebSiteURL = Me.WebSiteURL,
			.FinanceEmail = Me.FinanceEmail,
			.LandLine1 = Me.LandLine1,
			.LandLine2 = Me.LandLine2,
			.Mobile1 = Me.Mobile1,
			.Mobile2 = Me.Mobile2,
			.AddressLine1 = Me.AddressLine1,
			.AddressLine2 = Me.AddressLine2,
			.Town = Me.Town,
			.County = Me.County,
			.PostCode = Me.PostCode,
			.CountryCode = Me.CountryCode,
			.CreatedDate = Me.CreatedDate,
			.ActiveToDate = Me.ActiveToDate}

			' Add Foreign Keys...
			ContactModel.ContactCategory = Me.ContactCategory
			ContactModel.ContactCategoryNonArchived = Me.ContactCategoryNonArchived
			ContactModel.Notes = Me.Notes
			ContactModel.ZendevioContactID = Me.ZendevioContactID
			ContactModel.BusinessType = Me.BusinessType
			ContactModel.Longitude = Me.Longitude
			ContactModel.Latitude = Me.Latitude
			ContactModel.BlockAllCommunication = Me.BlockAllCommunication
			ContactModel.CardProviderAccountID = Me.CardProviderAccountID
			ContactModel.Tags = Me.Tags
			ContactModel.ExternalCalendarURL = Me.ExternalCalendarURL
			ContactModel.DiaryExportIsValid = Me.DiaryExportIsValid
			ContactModel.ConsentToMarketing = Me.ConsentToMarketing
			ContactModel.ConsentToEmailGiven = Me.ConsentToEmailGiven
			ContactModel.ConsentToSMSGiven = Me.ConsentToSMSGiven
			ContactModel.ConsentToMailGiven = Me.ConsentToMailGiven
			ContactModel.ConsentToPhoneGiven = Me.ConsentToPhoneGiven
			ContactModel.ConsentToShareToPartners = Me.ConsentToShareToPartners
			ContactModel.CommunicationsToken = Me.CommunicationsToken
			ContactModel.Archive = Me.Archive
			ContactModel.AnonymisedDate = Me.AnonymisedDate

			Await ContactProxy.UpdateContactToSyncAsync(True, ContactModel)
		ElseIf ItemModel.WasDeleted Then
			Await ContactProxy.DeleteContactToSyncAsync(True, ContactID)
		End If

	End Function


#End Region

#Region " Load Lookups "

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

		' The flag is set before the first await, so a second call made while the fetch is in
		' progress skips it. The flag is never reset, so a failed fetch is not retried and leaves
		' an empty list.
		If Me.LookupsLoaded = False Then
			Me.LookupsLoaded = True

			' ConfigureAwait(False) lets the rest of this method, including the property change
			' notifications, continue off the calling synchronization context.
			Dim ServerContactBusinessTypeReplyContext = Await New BusinessTypeProxy(Me.UseMaster, False).BusinessTypeLookupAsync("").ConfigureAwait(False)
			Dim LKBusinessTypeViewModelList As New List(Of LKBusinessTypeViewModel)
			If ServerContactBusinessTypeReplyContext.Success Then
				For Each LKBusinessTypeModel In ServerContactBusinessTypeReplyContext.ModelList
					LKBusinessTypeViewModelList.Add(New LKBusinessTypeViewModel With {.LKBusinessTypeModel = LKBusinessTypeModel})

				Next
				Me.BusinessTypeLK = LKBusinessTypeViewModelList
			Else
				' On failure the lookup becomes an empty list rather than Nothing, so readers of
				' BusinessTypeLK can enumerate it without a null check.
				Me.BusinessTypeLK = New List(Of LKBusinessTypeViewModel)
			End If
			' Both notifications are raised after BusinessTypeLK is assigned, whether the fetch
			' succeeded or failed.
			Me.RaisePropertyChanged("AvailableBusinessTypeLK") ' notify new lookup property is being used....
			Me.RaisePropertyChanged("BusinessType_DisplayName")
		End If

		' Runs on every call, including calls where the lookups were already loaded. The method
		' always returns True.
		Await LoadLookupsCompletedAsync()

		Return True
	End Function
#End Region


End Class
