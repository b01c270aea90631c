' Drives adding or processing a pupil's membership of a group, reusing the pupil-activity
' processing of its base class. Construction sets the root and parent view models before
' initialising. Each Define method hands the group member to the base class first and continues
' only when that succeeds. The add path then fills in the pupil and group identifiers and asks the
' server for a price. Commands go to the base class first, and only an unhandled "SelectPupil" is
' handled here, by saving. Choosing a payer writes that contact's ID into the group member's
' Debtor.
Imports Tortenix.Xperios.ViewModels.ServerFunctions.PupilActivity
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ProcessGroupMemberViewModel
	Inherits ProcessPupilActivityViewModel

	Private m_LKContactViewModelCollection As LKContactViewModelCollection

	Public Property GroupMemberViewModel As GroupMemberViewModel
		Set(value As GroupMemberViewModel)
			If ChangePropertyValue(m_GroupMemberViewModel, value) Then
				RaisePropertyChanged("GroupMemberViewModel")
			End If
		End Set
		Get
			Return m_GroupMemberViewModel
		End Get
	End Property

	Public Property LKContactViewModelCollection As LKContactViewModelCollection
		Set(value As LKContactViewModelCollection)
			If ChangePropertyValue(m_LKContactViewModelCollection, value) Then
				RaisePropertyChanged("LKContactViewModelCollection")
			End If
		End Set
		Get
			Return m_LKContactViewModelCollection
		End Get
	End Property

	Private m_ShowMainDetail As Boolean = True

	Public Property ShowMainDetail As Boolean
		Set(value As Boolean)
			If ChangePropertyValue(m_ShowMainDetail, value) Then
				RaisePropertyChanged("ShowMainDetail")
			End If
		End Set
		Get
			Return m_ShowMainDetail
		End Get
	End Property

	Private m_ShowPupilSelect As Boolean

	''' <summary>
	''' Only a non-empty selection refreshes the toolbar; clearing the selection leaves the toolbar
	''' as it was.
	''' </summary>
	Private Sub LKContactViewModelCollection_SelectedItemChanged(LKContactViewModel As LKContactViewModel)
		If LKContactViewModel IsNot Nothing Then
			ToolbarCoordinator.RefreshToolbarOnce()
		End If
	End Sub

	Public Property ShowPupilSelect As Boolean
		Set(value As Boolean)
			If ChangePropertyValue(m_ShowPupilSelect, value) Then
				RaisePropertyChanged("ShowPupilSelect")
			End If
		End Set
		Get
			Return m_ShowPupilSelect
		End Get
	End Property

	Public Property PotentialPayers As List(Of ContactViewModel)

	Private m_SelectedPayer As ContactViewModel

	''' <summary>
	''' Assigning Nothing raises the change but leaves Debtor untouched. Any other value refreshes
	''' the toolbar and copies its ContactID into GroupMemberViewModel.Debtor, so a group member
	''' must already be assigned.
	''' </summary>
	Public Property SelectedPayer As ContactViewModel
		Set(value As ContactViewModel)
			If ChangePropertyValue(m_SelectedPayer, value) Then
				RaisePropertyChanged("SelectedPayer")
				If value IsNot Nothing Then
					ToolbarCoordinator.RefreshToolbarOnce()
					GroupMemberViewModel.Debtor = value.ContactID
				End If
			End If
		End Set
		Get
			Return m_SelectedPayer
		End Get
	End Property

	Private Function ProcessGroupMemberViewModel_CanShowToolBarTool() As Boolean?
		Return ShowToolBarTool("SelectPupil")
	End Function

	''' <summary>
	''' InitialiseViewModel runs last, after both the root and the parent view models are in place.
	''' </summary>
	Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
		MyBase.New()
		MyBase.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		InitialiseViewModel()
	End Sub

	Public Overloads Async Function DefineForAddGroupMemberAsync(ByVal PupilActivityViewModelCollection As IPupilActivityViewModelCollection,
		ByVal Debtor As Guid?, PupilID As Guid?, GroupViewModel As GroupViewModel) As Task(Of Boolean)

		' Pupil and group IDs are set only after the base add succeeds, and GroupViewModel must
		' not be Nothing here.
		If Await MyBase.DefineForAddAsync(PupilActivityViewModelCollection, Debtor) = True Then
			GroupMemberViewModel.PupilID = PupilID
			GroupMemberViewModel.GroupID = GroupViewModel.GroupID

			Dim Output As CalculationOutput
			Dim Response = Await PupilActivityServerFunctions.CalculatePriceAsync(GroupMemberViewModel.ItemModel)
			' With no payload, TotalPrice keeps its earlier value and the method still returns
			' True.
			If Not Response.Payload Is Nothing Then
				Output = Response.Payload
				GroupMemberViewModel.TotalPrice = Output.TotalPrice
			End If

			Return True
		Else

			Return False
		End If
	End Function

	Public Overloads Async Function DefineForGroupAcceptanceOrOfferAsync(ByVal GroupMemberViewModel As GroupMemberViewModel) As Task(Of Boolean)

		If Await MyBase.DefineAsync(GroupMemberViewModel, True) Then

			Return True

		Else

			Return False
		End If

	End Function

	Public Overloads Async Function DefineForCreateInvoiceAsync(ByVal GroupMemberViewModel As GroupMemberViewModel) _
	As Task(Of Boolean)
		Dim Response As ServerReplyContext
		Dim PriceOutput As ServerObjectReplyContext(Of CalculationOutput)

		If Await MyBase.DefineAsync(GroupMemberViewModel, True) Then

			Return True

		Else

			Return False
		End If

	End Function

	Public Overrides Async Function SaveAssignAsync(PupilActivityViewModelCollection As IPupilActivityViewModelCollection) As Task(Of ServerReplyContext)
		Dim Response As ServerReplyContext

		Response = Await MyBase.SaveAssignAsync(PupilActivityViewModelCollection)
		If Response.Success Then
		End If
		Return Response
	End Function
	Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)

		' The base class gets the first chance at every command. A value other than "SelectPupil",
		' including Nothing, ends in an unprocessed reply.
		Dim CommandResponse As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
		If CommandResponse.CommandProcessed = True Then

			Return CommandResponse

		Else

			Select Case CStr(Param)

				Case "SelectPupil"
					Await SelectPupilAsync()
					Return New CommandReplyContext(True)

			End Select

			Return New CommandReplyContext(False)

		End If

	End Function

	Private Async Function LoadPotentialPayersAsync(PupilID As Guid, ContactCategory As Integer, Archive As Boolean) As Task(Of ServerReplyContext)

		' Clearing first means a failed load leaves no payer selected, while the previous
		' PotentialPayers list stays as it was.
		SelectedPayer = Nothing
		Using PupilProxy As New PupilProxy
			Dim ListReply = Await PupilProxy.LoadPotentialPayersLocalAsync(PupilID)
			If ListReply.Success Then
				PotentialPayers = New List(Of ContactViewModel)
				'Add the person themselves as a contact
				If (ContactCategory And ContactModelCategory.Self) <> 0 Then
					PotentialPayers.Add(New ContactViewModel With {.ItemModel = New ContactModel With {.ContactID = PupilID,
						.Individual = False, .ContactName = "Self", .ContactCategory = ContactCategory, .Archive = Archive}})
				End If
				For Each m_ContactModel As ContactModel In (From Contact As ContactModel In ListReply.ModelList
															Where Contact.ContactID <> PupilID)
					PotentialPayers.Add(New ContactViewModel With {.ItemModel = m_ContactModel})
				Next
				' Index 1 is picked whenever two or more entries exist. With Self plus two
				' contacts (Count 3), the first real contact is chosen rather than Self. With only
				' Self, index 0 is chosen. Without the Self flag, index 1 is the second listed
				' contact.
				If PotentialPayers.Count > 1 Then
					SelectedPayer = PotentialPayers(1)
				ElseIf PotentialPayers.Count > 0 Then
					SelectedPayer = PotentialPayers(0)
				Else
					SelectedPayer = Nothing
				End If
				' PotentialPayers is an auto-property, so its change notification has to be raised
				' by hand once the list is filled.
				RaisePropertyChanged("PotentialPayers")
			End If
			' The server reply is returned whether or not it succeeded, so callers check Success
			' themselves.
			Return ListReply
		End Using

	End Function

	Private Async Function SelectPupilAsync() As Task
		' The base save runs first, and then SaveAsync(True) is awaited for its reply.
		Await MyBase.SaveAsync()
		Dim SaveResponse As ServerReplyContext = Await SaveAsync(True)
		If SaveResponse.Success Then
		Else
		End If
	End Function

End Class
