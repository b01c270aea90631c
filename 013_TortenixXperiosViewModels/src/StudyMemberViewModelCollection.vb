' Builds and maintains this collection's list of study member view models from StudyMemberProxy,
' either as lightweight lookup records (LK models) or as full models, unfiltered or filtered by
' one or two related keys. Each fetch opens a proxy with UseMaster, awaits the server reply, and
' on success wraps every returned model in a new StudyMemberViewModel whose parent is this
' collection, awaiting InitialiseDataLoadAsync on each in turn. VmList is the shared state: most
' loaders can clear it first, and GetItemAsync and LoadListAsync then raise change notices for
' VmList and VmFilteredList. Column label properties supply headers, and IncrementUpdateStages
' reports pending edits to the root view model.
Imports Tortenix.Xperios.Core

''' <summary>
''' Inherits PupilActivityViewModelCollection, which supplies VmList, UseMaster, RootViewModel,
''' IsDependancyViewModel, LookupsLoaded and the label, lookup and current-item helpers used below.
''' </summary>
Public Class StudyMemberViewModelCollection
	Inherits PupilActivityViewModelCollection

	''' <summary>
	''' IsDependancyViewModel defaults to True, and in that state GetItemAsync and every GetItemsBy
	''' method skip LoadLookupsAsync; pass False for a collection that must load its own lookups.
	''' </summary>
	Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
	MyBase.New(RootViewModel, ParentViewModel, IsDependancyViewModel)

	End Sub

	''' <summary>
	''' Every _ColLabel property follows this one shape, keyed by its field name, so a new column
	''' label should copy it with its own key.
	''' </summary>
	Public ReadOnly Property AcceptDate_ColLabel As String
		Get
			Dim lLabel As String = ""
			' UserGetLabelDsc is handed lLabel to fill and reports through its Boolean result
			' whether a user label exists; only a False result reaches the language lookup, so a
			' user label takes priority when present.
			If Me.UserGetLabelDsc("AcceptDate", lLabel) = False Then
				' The field name doubles as the language key, and the second argument is the
				' English text handed to GetLanguageString alongside it.
				lLabel = XperiosLanguage.GetLanguageString("AcceptDate", "Accept Date")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property ApplicationRef_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("ApplicationRef", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property AuditionApplicant_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("AuditionApplicant", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property ChangeRequestDate_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("ChangeRequestDate", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property ChangeRequestInfo_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("ChangeRequestInfo", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property Debtor_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("Debtor", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property FinishDate_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("FinishDate", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property InviteDate_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("InviteDate", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property InvoiceTransID_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("InvoiceTransID", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property LeaveReason_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("LeaveReason", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property LeaveReasonInfo_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("LeaveReasonInfo", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property LeaveRequestDate_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("LeaveRequestDate", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property LeaveRequestInfo_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("LeaveRequestInfo", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property Notes_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("Notes", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("Notes", "Notes")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property OfferDate_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("OfferDate", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property OfferInfo_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("OfferInfo", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("OfferInfo", "Offer Info")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property PreviousStudyMember_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("PreviousStudyMember", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("PreviousStudyMember", "Previous Study Member")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property PupilID_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("PupilID", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property Study_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("Study", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("Study", "Study")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property StudyMember_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("StudyMember", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("StudyMember", "Study Member")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property Tags_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("Tags", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("Tags", "Tags")
			End If
			Return lLabel
		End Get
	End Property

	Public ReadOnly Property VATCode_ColLabel As String
		Get
			Dim lLabel As String = ""
			If Me.UserGetLabelDsc("VATCode", lLabel) = False Then
				lLabel = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
			End If
			Return lLabel
		End Get
	End Property


	''' <summary>
	''' Adds at most one to RootViewModel.UpdateStages per call, however many items have changes,
	''' and does nothing when there is no root view model.
	''' </summary>
	Public Sub IncrementUpdateStages()
		If Me.RootViewModel IsNot Nothing Then
			' Items whose ItemModelBase is Nothing are ignored; for example, three items with one
			' modified and one deleted give a count of 2, which is not 0, so UpdateStages rises by
			' exactly 1.
			If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
				Me.RootViewModel.UpdateStages += 1
			End If
		End If
	End Sub

	''' <summary>
	''' Fetches one lookup record by ID, wraps it in a view model, initialises it and makes it the
	''' current list item; the reply carries the view model in ReplyObject.
	''' </summary>
	Public Async Function GetLookupItemAsync(ByVal ID As System.Guid) As Task(Of ServerObjectReplyContext(Of StudyMemberViewModel))
		Dim lServerObjectReply As New Tortenix.Xperios.Core.ServerObjectReplyContext(Of StudyMemberViewModel)
		Using lProxy As New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)
			Dim lServerModelReply As ServerLKModelReplyContext(Of Tortenix.Xperios.Models.LKStudyMemberModel) = Await lProxy.StudyMemberLookupItemAsync(ID)
			' On failure the server's ErrorContext is copied into the reply and ReplyObject stays
			' unset, so callers must check the reply before reading ReplyObject.
			If lServerModelReply.Success = False Then
				lServerObjectReply.SetError(lServerModelReply.ErrorContext, "")
				Return lServerObjectReply
			End If
		
			' The full item model argument is Nothing here; the view model is built only from the
			' LK model inside a new LKStudyMemberViewModel.
			lServerObjectReply.ReplyObject = New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = lServerModelReply.Model}, False)
			Await lServerObjectReply.ReplyObject.InitialiseDataLoadAsync()
			' Making it current happens only after initialisation has finished, so the current
			' item is never a half-loaded view model.
			Await Me.SetCurrentListItemAsync(lServerObjectReply.ReplyObject)
		End Using
		Return lServerObjectReply
	End Function

	''' <summary>
	''' Loads lookup records matching Predicate, which defaults to an empty string passed straight
	''' to StudyMemberLookupAsync.
	''' </summary>
	Public Async Function GetLookupListAsync(Optional ByVal Predicate As System.String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList = True Then
			' Clearing happens before the server call, so with ClearList True a failed fetch
			' leaves VmList empty.
			Me.VmList.Clear()
		End If

		Using lProxy As New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)
			Dim lServerListReply As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKStudyMemberModel) = Await lProxy.StudyMemberLookupAsync(Predicate)
			' The failure reply is converted and returned at once, skipping RefreshCollectionList.
			If lServerListReply.Success = False Then Return lServerListReply.ToServerReplyContext
		
			' No StudyMember match is checked against VmList here, so every returned record is
			' built even when ClearList is False and the list already holds it.
			For Each lLKModel As Tortenix.Xperios.Models.LKStudyMemberModel In lServerListReply.ModelList
				' No explicit add to VmList appears; the collection is passed as the new view
				' model's parent, and that is the only link this loop makes between them.
				Await (New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = lLKModel}, False)).InitialiseDataLoadAsync()
			Next
		End Using
		' Among the lookup loaders only this one refreshes the collection list afterwards, using
		' NoChange so the current record is not moved.
		Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.NoChange)
		' On success a newly constructed ServerReplyContext is returned rather than the proxy's
		' reply.
		Return New Tortenix.Xperios.Core.ServerReplyContext()
	End Function
	
	''' <summary>
	''' Loads lookup records whose PreviousStudyMember matches; the other single-key GetLookupBy
	''' methods below follow the same steps with a different proxy call.
	''' </summary>
	Public Async Function GetLookupByPreviousStudyMemberAsync(ByVal PreviousStudyMember As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList = True Then
			Me.VmList.Clear()
		End If

		Using lProxy As New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)
			Dim lServerListReply As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKStudyMemberModel) = Await lProxy.StudyMemberLookupByPreviousStudyMemberAsync(PreviousStudyMember)
			If lServerListReply.Success = False Then Return lServerListReply.ToServerReplyContext
		
			For Each lLKModel As Tortenix.Xperios.Models.LKStudyMemberModel In lServerListReply.ModelList
				' When ClearList is True the list was just emptied, so OrElse skips the Any scan;
				' otherwise a record is built only if no view model with the same StudyMember
				' exists, so loading keys A and B then A again adds nothing the third time.
				If ClearList = True OrElse Me.VmList.Any(Function(x As StudyMemberViewModel) x.StudyMember = lLKModel.StudyMember) = False Then
					Await (New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = lLKModel}, False)).InitialiseDataLoadAsync()
				End If
			Next
		End Using
		
		' Unlike GetLookupListAsync, no RefreshCollectionList call follows, so any refresh is left
		' to the caller.
		Return New Tortenix.Xperios.Core.ServerReplyContext()
	End Function
	
	''' <summary>
	''' Same steps as GetLookupByPreviousStudyMemberAsync, filtered by AuditionApplicant.
	''' </summary>
	Public Async Function GetLookupByAuditionApplicantAsync(ByVal AuditionApplicant As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList = True Then
			Me.VmList.Clear()
		End If

		Using lProxy As New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)
			Dim lServerListReply As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKStudyMemberModel) = Await lProxy.StudyMemberLookupByAuditionApplicantAsync(AuditionApplicant)
			If lServerListReply.Success = False Then Return lServerListReply.ToServerReplyContext
		
			For Each lLKModel As Tortenix.Xperios.Models.LKStudyMemberModel In lServerListReply.ModelList
				If ClearList = True OrElse Me.VmList.Any(Function(x As StudyMemberViewModel) x.StudyMember = lLKModel.StudyMember) = False Then
					Await (New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = lLKModel}, False)).InitialiseDataLoadAsync()
				End If
			Next
		End Using
		
		Return New Tortenix.Xperios.Core.ServerReplyContext()
	End Function
	
	''' <summary>
	''' Same steps as GetLookupByPreviousStudyMemberAsync, filtered by Debtor.
	''' </summary>
	Public Async Function GetLookupByDebtorAsync(ByVal Debtor As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList = True Then
			Me.VmList.Clear()
		End If

		Using lProxy As New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)
			Dim lServerListReply As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKStudyMemberModel) = Await lProxy.StudyMemberLookupByDebtorAsync(Debtor)
			If lServerListReply.Success = False Then Return lServerListReply.ToServerReplyContext
		
			For Each lLKModel As Tortenix.Xperios.Models.LKStudyMemberModel In lServerListReply.ModelList
				If ClearList = True OrElse Me.VmList.Any(Function(x As StudyMemberViewModel) x.StudyMember = lLKModel.StudyMember) = False Then
					Await (New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = lLKModel}, False)).InitialiseDataLoadAsync()
				End If
			Next
		End Using
		
		Return New Tortenix.Xperios.Core.ServerReplyContext()
	End Function
	
	''' <summary>
	''' Same steps as GetLookupByPreviousStudyMemberAsync, filtered by InvoiceTransID.
	''' </summary>
	Public Async Function GetLookupByInvoiceTransIDAsync(ByVal InvoiceTransID As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList = True Then
			Me.VmList.Clear()
		End If

		Using lProxy As New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)
			Dim lServerListReply As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKStudyMemberModel) = Await lProxy.StudyMemberLookupByInvoiceTransIDAsync(InvoiceTransID)
			If lServerListReply.Success = False Then Return lServerListReply.ToServerReplyContext
		
			For Each lLKModel As Tortenix.Xperios.Models.LKStudyMemberModel In lServerListReply.ModelList
				If ClearList = True OrElse Me.VmList.Any(Function(x As StudyMemberViewModel) x.StudyMember = lLKModel.StudyMember) = False Then
					Await (New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = lLKModel}, False)).InitialiseDataLoadAsync()
				End If
			Next
		End Using
		
		Return New Tortenix.Xperios.Core.ServerReplyContext()
	End Function
	
	''' <summary>
	''' Same steps as GetLookupByPreviousStudyMemberAsync, filtered by LeaveReason.
	''' </summary>
	Public Async Function GetLookupByLeaveReasonAsync(ByVal LeaveReason As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList = True Then
			Me.VmList.Clear()
		End If

		Using lProxy As New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)
			Dim lServerListReply As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKStudyMemberModel) = Await lProxy.StudyMemberLookupByLeaveReasonAsync(LeaveReason)
			If lServerListReply.Success = False Then Return lServerListReply.ToServerReplyContext
		
			For Each lLKModel As Tortenix.Xperios.Models.LKStudyMemberModel In lServerListReply.ModelList
				If ClearList = True OrElse Me.VmList.Any(Function(x As StudyMemberViewModel) x.StudyMember = lLKModel.StudyMember) = False Then
					Await (New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = lLKModel}, False)).InitialiseDataLoadAsync()
				End If
			Next
		End Using
		
		Return New Tortenix.Xperios.Core.ServerReplyContext()
	End Function
	
	''' <summary>
	''' Same steps as GetLookupByPreviousStudyMemberAsync, filtered by PupilID.
	''' </summary>
	Public Async Function GetLookupByPupilIDAsync(ByVal PupilID As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList = True Then
			Me.VmList.Clear()
		End If

		Using lProxy As New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)
			Dim lServerListReply As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKStudyMemberModel) = Await lProxy.StudyMemberLookupByPupilIDAsync(PupilID)
			If lServerListReply.Success = False Then Return lServerListReply.ToServerReplyContext
		
			For Each lLKModel As Tortenix.Xperios.Models.LKStudyMemberModel In lServerListReply.ModelList
				If ClearList = True OrElse Me.VmList.Any(Function(x As StudyMemberViewModel) x.StudyMember = lLKModel.StudyMember) = False Then
					Await (New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = lLKModel}, False)).InitialiseDataLoadAsync()
				End If
			Next
		End Using
		
		Return New Tortenix.Xperios.Core.ServerReplyContext()
	End Function
	
	''' <summary>
	''' Same steps as GetLookupByPreviousStudyMemberAsync, filtered by Study.
	''' </summary>
	Public Async Function GetLookupByStudyAsync(ByVal Study As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList = True Then
			Me.VmList.Clear()
		End If

		Using lProxy As New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)
			Dim lServerListReply As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKStudyMemberModel) = Await lProxy.StudyMemberLookupByStudyAsync(Study)
			If lServerListReply.Success = False Then Return lServerListReply.ToServerReplyContext
		
			For Each lLKModel As Tortenix.Xperios.Models.LKStudyMemberModel In lServerListReply.ModelList
				If ClearList = True OrElse Me.VmList.Any(Function(x As StudyMemberViewModel) x.StudyMember = lLKModel.StudyMember) = False Then
					Await (New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = lLKModel}, False)).InitialiseDataLoadAsync()
				End If
			Next
		End Using
		
		Return New Tortenix.Xperios.Core.ServerReplyContext()
	End Function
	
	''' <summary>
	''' Filters by both InvoiceTransID and Study, each passed as a plain Guid.
	''' </summary>
	Public Async Function GetLookupByInvoiceTransIDStudyAsync(ByVal InvoiceTransID As System.Guid, ByVal Study As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
		If ClearList = True Then
			Me.VmList.Clear()
		End If

		Using lProxy As New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)
			Dim lServerListReply As ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKStudyMemberModel) = Await lProxy.StudyMemberLookupByInvoiceTransIDStudyAsync(InvoiceTransID, Study)
			If lServerListReply.Success = False Then Return lServerListReply.ToServerReplyContext
		
			' As in GetLookupListAsync, no StudyMember match is checked, so with ClearList False
			' every returned record is built regardless of what VmList holds.
			For Each lLKModel As Tortenix.Xperios.Models.LKStudyMemberModel In lServerListReply.ModelList
				Await (New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = lLKModel}, False)).InitialiseDataLoadAsync()
			Next
		End Using
		
		Return New Tortenix.Xperios.Core.ServerReplyContext()
	End Function
	
	''' <summary>
	''' Loads a single full model by ID and replaces the whole list with it.
	''' </summary>
	Public Async Function GetItemAsync(ByVal ID As System.Guid) As Task(Of ServerReplyContext)
		Dim lServerModelReply As ServerModelReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel) = Await (New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)).GetStudyMemberModelAsync(ID)
		' VmList is cleared only after a successful reply that carries a model, so a failed or
		' empty fetch leaves the previous list and sends no change notices.
		If lServerModelReply.Success = True AndAlso lServerModelReply.Model IsNot Nothing Then
			Me.VmList.Clear()
			Await (New StudyMemberViewModel(Me, True, lServerModelReply.Model, Nothing, False)).InitialiseDataLoadAsync()
			' Lookups load only for a collection that is not a dependency, and LookupsLoaded
			' records the Boolean that LoadLookupsAsync returns.
			If Me.IsDependancyViewModel = False Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync()
			End If
			' Both list names are raised because VmFilteredList is exposed separately to bindings.
			Me.RaisePropertyChanged("VmList")
			Me.RaisePropertyChanged("VmFilteredList")
		End If
		' The proxy reply is returned whether or not it succeeded, so the caller reads Success to
		' tell what happened.
		Return lServerModelReply
	End Function
	
	''' <summary>
	''' Loads one page of full models, Take items starting at Offset, honouring the shared
	''' XperiosViewModel.IncludeArchive setting.
	''' </summary>
	Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
		With Me
			Using lProxy As New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)
				Dim lServerModelReply As ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel) = Await lProxy.GetStudyMemberModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
				' Passing Offset = 0 as ClearList means the first page replaces the list and later
				' pages append: Offset 0 with Take 50 clears, then Offset 50 adds the next 50
				' behind them.
				Await Me.LoadListAsync(lServerModelReply, Offset = 0)
				' Unlike the GetItemsBy methods, this path never calls LoadLookupsAsync.
				Return lServerModelReply.ToServerReplyContext
			End Using
		End With
	End Function
	
	''' <summary>
	''' Loads full models whose PreviousStudyMember matches; the other GetItemsBy methods below
	''' share these steps. ClearList defaults to False here, the opposite of the GetLookupBy
	''' methods.
	''' </summary>
	Public Async Function GetItemsByPreviousStudyMemberAsync(ByVal PreviousStudyMember As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))
		With Me
			Dim lServerModelReply As ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel) = Await (New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)).GetStudyMemberModelListByPreviousStudyMemberAsync(PreviousStudyMember)
			' LoadListAsync does nothing on a failed reply, but the lookup step below still runs
			' for a non-dependency collection.
			Await Me.LoadListAsync(lServerModelReply, ClearList)
			If Me.IsDependancyViewModel = False Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync()
			End If
			' The full model list reply is returned as is, failed or not.
			Return lServerModelReply
		End With
	End Function
	
	''' <summary>
	''' Same steps as GetItemsByPreviousStudyMemberAsync, filtered by AuditionApplicant.
	''' </summary>
	Public Async Function GetItemsByAuditionApplicantAsync(ByVal AuditionApplicant As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))
		With Me
			Dim lServerModelReply As ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel) = Await (New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)).GetStudyMemberModelListByAuditionApplicantAsync(AuditionApplicant)
			Await Me.LoadListAsync(lServerModelReply, ClearList)
			If Me.IsDependancyViewModel = False Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync()
			End If
			Return lServerModelReply
		End With
	End Function
	
	''' <summary>
	''' Same steps as GetItemsByPreviousStudyMemberAsync, filtered by Debtor.
	''' </summary>
	Public Async Function GetItemsByDebtorAsync(ByVal Debtor As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))
		With Me
			Dim lServerModelReply As ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel) = Await (New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)).GetStudyMemberModelListByDebtorAsync(Debtor)
			Await Me.LoadListAsync(lServerModelReply, ClearList)
			If Me.IsDependancyViewModel = False Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync()
			End If
			Return lServerModelReply
		End With
	End Function
	
	''' <summary>
	''' Same steps as GetItemsByPreviousStudyMemberAsync, filtered by InvoiceTransID.
	''' </summary>
	Public Async Function GetItemsByInvoiceTransIDAsync(ByVal InvoiceTransID As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))
		With Me
			Dim lServerModelReply As ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel) = Await (New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)).GetStudyMemberModelListByInvoiceTransIDAsync(InvoiceTransID)
			Await Me.LoadListAsync(lServerModelReply, ClearList)
			If Me.IsDependancyViewModel = False Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync()
			End If
			Return lServerModelReply
		End With
	End Function
	
	''' <summary>
	''' Same steps as GetItemsByPreviousStudyMemberAsync, filtered by LeaveReason.
	''' </summary>
	Public Async Function GetItemsByLeaveReasonAsync(ByVal LeaveReason As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))
		With Me
			Dim lServerModelReply As ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel) = Await (New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)).GetStudyMemberModelListByLeaveReasonAsync(LeaveReason)
			Await Me.LoadListAsync(lServerModelReply, ClearList)
			If Me.IsDependancyViewModel = False Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync()
			End If
			Return lServerModelReply
		End With
	End Function
	
	''' <summary>
	''' Same steps as GetItemsByPreviousStudyMemberAsync, filtered by PupilID.
	''' </summary>
	Public Async Function GetItemsByPupilIDAsync(ByVal PupilID As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))
		With Me
			Dim lServerModelReply As ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel) = Await (New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)).GetStudyMemberModelListByPupilIDAsync(PupilID)
			Await Me.LoadListAsync(lServerModelReply, ClearList)
			If Me.IsDependancyViewModel = False Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync()
			End If
			Return lServerModelReply
		End With
	End Function
	
	''' <summary>
	''' Same steps as GetItemsByPreviousStudyMemberAsync, filtered by Study.
	''' </summary>
	Public Async Function GetItemsByStudyAsync(ByVal Study As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))
		With Me
			Dim lServerModelReply As ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel) = Await (New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)).GetStudyMemberModelListByStudyAsync(Study)
			Await Me.LoadListAsync(lServerModelReply, ClearList)
			If Me.IsDependancyViewModel = False Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync()
			End If
			Return lServerModelReply
		End With
	End Function
	
	''' <summary>
	''' InvoiceTransID is nullable here, unlike in GetLookupByInvoiceTransIDStudyAsync, and is
	''' handed to the proxy unchanged, Nothing included.
	''' </summary>
	Public Async Function GetItemsByInvoiceTransIDStudyAsync(ByVal InvoiceTransID As System.Nullable(Of System.Guid), ByVal Study As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel))
		With Me
			Dim lServerModelReply As ServerModelListReplyContext(Of Tortenix.Xperios.Models.StudyMemberModel) = Await (New Tortenix.Xperios.DataProxy.StudyMemberProxy(Me.UseMaster, False)).GetStudyMemberModelListByInvoiceTransIDStudyAsync(InvoiceTransID, Study)
			Await Me.LoadListAsync(lServerModelReply, ClearList)
			If Me.IsDependancyViewModel = False Then
				Me.LookupsLoaded = Await Me.LoadLookupsAsync()
			End If
			Return lServerModelReply
		End With
	End Function
	
	''' <summary>
	''' Shared by GetListAsync and every GetItemsBy method: on success it optionally clears VmList,
	''' builds and initialises one view model per model in order, then raises the list change
	''' notices.
	''' </summary>
	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.StudyMemberModel), Optional ByVal ClearList As Boolean = True) As Task
		With Me
			' A failed reply leaves VmList untouched and raises no notices, even when ClearList is
			' True.
			If ServerReply.Success = True Then
				If ClearList = True Then
					.VmList.Clear()
				End If
				' An empty ModelList with ClearList True still clears the list and raises the
				' notices, so bindings see an empty list.
				For Each lModel As Models.StudyMemberModel In ServerReply.ModelList
					Await (New StudyMemberViewModel(Me, True, lModel, Nothing, False)).InitialiseDataLoadAsync
				Next
				Me.RaisePropertyChanged("VmList")
				Me.RaisePropertyChanged("VmFilteredList")
			End If
		End With
	End Function
	
	''' <summary>
	''' Merges a caller-supplied list of full models into existing view models, matching on
	''' StudyMember, and never clears VmList.
	''' </summary>
	Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of Tortenix.Xperios.Models.StudyMemberModel)) As Task
		Dim lLKViewModel As StudyMemberViewModel
		With Me
			For Each lModel As Tortenix.Xperios.Models.StudyMemberModel In ItemList
				' The first view model with the same StudyMember is reused, so an item already
				' shown keeps its view model instead of gaining a second one.
				lLKViewModel = .VmList.Where(Function(x As StudyMemberViewModel) x.StudyMember = lModel.StudyMember).FirstOrDefault
				If lLKViewModel Is Nothing Then
					lLKViewModel = New StudyMemberViewModel(Me, True, lModel, Nothing, False)
				Else
					' A matched view model simply takes the new model as its ItemModel; a model
					' with no match gets a fresh view model parented to this collection.
					lLKViewModel.ItemModel = lModel
				End If
				' Each item, reused or new, is initialised and then has its linked tables fetched,
				' one item at a time, before the next model is handled.
				Await lLKViewModel.InitialiseDataLoadAsync
				Await lLKViewModel.GetLinkedTablesAsync
			Next
		End With
	End Function
	
End Class
