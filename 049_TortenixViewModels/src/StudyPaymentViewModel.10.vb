Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Threading.Tasks

Partial Public Class StudyPaymentViewModel
	Inherits ListModifyItemBaseViewModel

#Region "Properties"

	Public ReadOnly Property InvoiceTransID_InvoiceType_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("InvoiceTransID_InvoiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
					Return True
				' Unrecognised visibility values hide the field, while UseDefault shows it in
				' every view mode.
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public Shared ReadOnly Property StudyPaymentViewModel_DesignMode As StudyPaymentViewModel
		Get
			' Each access builds a new instance holding an empty StudyPaymentModel.
			Dim vm As New StudyPaymentViewModel(New StudyPaymentViewModelCollection, True)
			Dim model As New StudyPaymentModel
			vm.ItemModelBase = model
			Return vm
		End Get
	End Property

#End Region

#Region "Methods"

#Region "Overrides"

#Region "Database Interaction Methods"

	Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Dim reply As ServerReplyContext
		' Set before delegating because the other overload loads by Me.ID.
		Me.ID = ID
		reply = Await Me.GetItem(IncludeDependantsMask)
		Return reply
	End Function

	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		Dim DP As StudyPaymentProxy
		Dim reply As ServerModelReplyContext(Of StudyPaymentModel)

		Me.IncludeDependantsMask = IncludeDependantsMask

		' Returns an empty reply without reloading when no update is needed.
		If Not Me.UpdateRequired() Then Return New ServerReplyContext

		If Me.ParentCollection Is Nothing Then
			' If this item is not part of a collection, then we always need to load our Lookups
			Me.LookupsLoaded = Await Me.LoadLookups()
		End If

		' Allow any code prior to calling the Model property at the DataProxy to be called
		Me.BeforeGetItem()

		DP = New StudyPaymentProxy

		reply = Await DP.GetStudyPaymentAsync(Me.ID, False)

		If reply.Success Then
			' A successful reply with no model means the ID is not in the database, so the reply
			' is turned into a failure whose error names the ID.
			If reply.Model Is Nothing Then
				With reply
					' If nothing returned then this ID is not in the database
					.ResultInformation = ""
					.Success = False
					.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("StudyPayment with ID {0} not found", Me.ID), "", "")
					Return .ToServerReplyContext
				End With
			Else
				' ItemModel is TViewModel
				Me.ItemModel = reply.Model
				' Load any LinkedTable data
				Me.LoadLinkedTables()

				' Allow code to execute after the Model property from the DataProxy has been accessed
				Me.AfterGetItem()
				' An empty property name tells bindings that every property has changed.
				Me.RaisePropertyChanged("")
				' Cleared after the change notifications so the loaded values do not count as
				' pending edits.
				Me.Modified = False
			End If
		End If

		Return reply.ToServerReplyContext
	End Function

	Public Overrides Async Function Save() As Task(Of ServerReplyContext)
		Dim reply As ServerReplyContext
		Dim DP As StudyPaymentProxy

		' Each step must succeed before the next runs, and any failure returns early with Modified
		' left unchanged.
		reply = Me.OKToSave()
		If Not reply.Success Then Return reply

		reply = Await Me.BeforeUpdateUserCode
		If Not reply.Success Then Return reply

		DP = New StudyPaymentProxy

		reply = Await DP.UpdateStudyPaymentAsync(Me.ItemModel, False)

		If Not reply.Success Then Return reply

		reply = Await Me.AfterUpdateUserCode
		If Not reply.Success Then Return reply

		' Let the ViewModel know that there are no pending changes to save
		Me.Modified = False

		Return reply
	End Function

#End Region

#Region "Helper Functions"

	Public Overrides Async Function LoadLookups() As Task(Of Boolean)

		' There are no lookups to fetch, so this always reports success.
		Me.LookupsLoaded = True

		Return Await Task.FromResult(True)
	End Function

	' StudyMember is not nullable, so ensure we always have the LookupItem
	Public Async Function EnsureStudyMember_StudyMemberLKLoaded() As Task

		' Skip the server call when the cached lookup already matches the current StudyMember ID.
		If Not Me.m_StudyMember_StudyMemberLK Is Nothing Then
			If Me.m_StudyMember_StudyMemberLK.ID = Me.StudyMember Then Exit Function
		End If

		Dim DP As New StudyMemberProxy
		Dim reply As ServerLKModelReplyContext(Of LKStudyMemberModel)

		reply = Await DP.StudyMemberLookupItemAsync(Me.StudyMember, False)
		' On failure the error is shown and any previously cached lookup is kept.
		If Not reply.Success Then
			DisplayErrorMessage("Lookup StudyMember", reply.ErrorContext, Nothing)
			Exit Function
		End If

		Me.m_StudyMember_StudyMemberLK = New LKStudyMemberViewModel With {.LKStudyMemberModel = reply.Model}
		Me.RaisePropertyChanged(NameOf(Me.StudyMember_StudyMemberLK))
		Me.RaisePropertyChanged(NameOf(Me.StudyMember_DisplayName))
		Me.LookupPopulated(NameOf(StudyMember_StudyMemberLK))

	End Function

#End Region

#End Region

#End Region

#Region "TableToField Lookups"

#End Region

End Class


#Region "Other"



#End Region
