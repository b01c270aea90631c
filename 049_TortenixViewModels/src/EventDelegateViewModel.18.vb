' Loads and saves a single event delegate through EventDelegateProxy. Three Read methods each
' fetch one large field on demand: they set its _Reading flag, mark it _Read and raise change
' notifications on success, and show an error otherwise. GetItem loads the whole record, loading
' lookups first only for an item outside a parent collection. Save runs verification, the before
' hook, the server update and the after hook in that order, stopping at the first failed step and
' returning its result.
Imports Zendevio
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Constants
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports System.Xml
Imports System.Net.Mail

Partial Public Class EventDelegateViewModel
	Inherits PupilActivityViewModel

#Region "EventDelegate Lookup Table Properties"

#Region "AdditionalInformationXML"

	''' <summary>
	''' As an Async Sub this cannot be awaited, so the _Reading flag is what shows a fetch is
	''' running; it is cleared whether or not the fetch succeeds.
	''' </summary>
	Private Async Sub ReadAdditionalInformationXML()

		Me.ItemModel.AdditionalInformationXML_Reading = True

		Dim EventDelegateProxy As New EventDelegateProxy

		Dim EventDelegateReply = Await EventDelegateProxy.GetEventDelegateAdditionalInformationXMLAsync(Me.EventDelegate, False)

		If EventDelegateReply.Success = True Then

			Me.ItemModel.AdditionalInformationXML_Read = True

			Me.ItemModel.AdditionalInformationXML = EventDelegateReply.ReplyObject

			Me.RaisePropertyChanged("AdditionalInformationXML")
			Me.RaisePropertyChanged("AdditionalInformationXML_Visible")
			Me.RaisePropertyChanged("AdditionalInformationXML_Formatted")

			Me.PropertyModified("AdditionalInformationXML", "", False)

		Else

			' On failure _Read stays unset and the stored value is left unchanged.
			DisplayErrorMessage("Get EventDelegate AdditionalInformationXML", EventDelegateReply.ErrorContext, Nothing)

		End If

		Me.ItemModel.AdditionalInformationXML_Reading = False

	End Sub

#End Region

#Region "Experience"

	Private Async Sub ReadExperience()

		Me.ItemModel.Experience_Reading = True

		Dim EventDelegateProxy As New EventDelegateProxy

		Dim EventDelegateReply = Await EventDelegateProxy.GetEventDelegateExperienceAsync(Me.EventDelegate, False)

		If EventDelegateReply.Success = True Then

			Me.ItemModel.Experience_Read = True

			Me.ItemModel.Experience = EventDelegateReply.ReplyObject

			Me.RaisePropertyChanged("Experience")
			Me.RaisePropertyChanged("Experience_Visible")

			Me.PropertyModified("Experience", "", False)

		Else

			DisplayErrorMessage("Get EventDelegate Experience", EventDelegateReply.ErrorContext, Nothing)

		End If

		Me.ItemModel.Experience_Reading = False

	End Sub

#End Region

#Region "Reason"

	Private Async Sub ReadReason()

		Me.ItemModel.Reason_Reading = True

		Dim EventDelegateProxy As New EventDelegateProxy

		Dim EventDelegateReply = Await EventDelegateProxy.GetEventDelegateReasonAsync(Me.EventDelegate, False)

		If EventDelegateReply.Success = True Then

			Me.ItemModel.Reason_Read = True

			Me.ItemModel.Reason = EventDelegateReply.ReplyObject

			Me.RaisePropertyChanged("Reason")
			Me.RaisePropertyChanged("Reason_Visible")

			Me.PropertyModified("Reason", "", False)

		Else

			DisplayErrorMessage("Get EventDelegate Reason", EventDelegateReply.ErrorContext, Nothing)

		End If

		Me.ItemModel.Reason_Reading = False

	End Sub

#End Region

#End Region

#Region "EventDelegate XML Where Property Overrides"

#End Region

#Region "Get Data update methods: LoadData, UpdateUserInterface, GetItemArray, GetItem, LoadItem, SaveItem, UpdateItem"

	Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		Me.ID = ID

		' The ID is stored first because the other overload reads Me.ID for the proxy call.
		Return Await GetItem(IncludeDependantsMask)

	End Function

	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		Me.IncludeDependantsMask = IncludeDependantsMask

		' When no update is needed, a new reply context is returned without contacting the server.
		If UpdateRequired() = False Then Return New ServerReplyContext

		' Only a standalone item loads lookups; items held in a ParentCollection skip this.
		' LookupsLoaded takes the load's result, so a failed load is tried again on the next call.
		If Me.ParentCollection Is Nothing = True Then

			If Me.LookupsLoaded = False Then

				Me.LookupsLoaded = Await LoadLookups()

			End If

		End If

		BeforeGetItem()

		Dim EventDelegateProxy As New EventDelegateProxy

		Dim EventDelegateReply = Await EventDelegateProxy.GetEventDelegateAsync(Me.ID, False)   'IncludeDependantsmask isn't used with single item dataproxy calls 

		If EventDelegateReply.Success = True Then

			' A successful reply carrying no model becomes a failure with a not-found error, so
			' callers see Success False rather than an empty item.
			If EventDelegateReply.Model Is Nothing Then

				EventDelegateReply.ResultInformation = ""
				EventDelegateReply.Success = False
				EventDelegateReply.ErrorContext = New ErrorContext("EventDelegate with ID " + Me.ID.ToString + " not found", "", "")

				Return EventDelegateReply.ToServerReplyContext

			End If

			Me.ItemModel = EventDelegateReply.Model

			Me.LoadLinkedTables()

			AfterGetItem()

			' An empty name notifies that every property changed. Modified is cleared afterwards
			' so that loading does not count as an edit.
			Me.RaisePropertyChanged("")
			Me.Modified = False

		End If

		' On a failed fetch ItemModel keeps its previous value.
		Return EventDelegateReply.ToServerReplyContext

	End Function

	Public Overrides Async Function Save() As Task(Of ServerReplyContext)

		Dim SaveVerificationResult = OKToSave()

		If SaveVerificationResult.Success = True Then

			Dim BeforeUpdateResult = Await BeforeUpdateUserCode()

			If BeforeUpdateResult.Success = True Then

				Dim EventDelegateProxy As New EventDelegateProxy

				Dim UpdateReply = Await EventDelegateProxy.UpdateEventDelegateAsync(Me.ItemModel, False)

				If UpdateReply.Success = True Then

					Dim AfterUpdateResult = Await AfterUpdateUserCode()

					If AfterUpdateResult.Success = True Then

						' Modified is cleared only once both the update and the after hook
						' succeed. UpdateLKData reuses the same proxy, and its result does not
						' change what Save returns.
						Me.Modified = False

						Await UpdateLKData(EventDelegateProxy)

						Return AfterUpdateResult

					Else

						' Here the server update has already succeeded, but Modified stays True
						' because the after hook failed.
						Return AfterUpdateResult

					End If

				Else

					Return UpdateReply

				End If

			Else

				Return BeforeUpdateResult

			End If

		Else

			Return SaveVerificationResult

		End If

	End Function

#End Region

End Class
