' Decides which toolbar and communication tools the study record card shows, based on the selected
' tab, the view mode and the state of the study members' collection. ShowToolBarTool works in
' layers: first a fixed rule, then the base class's answer, then the members' view-mode limit,
' then study-specific keys, and finally the members' collection and the finance manager for
' anything still undecided. The filter and checkbox tools share the FilterOn flag and the
' collection's ShowSelectCheckBox flag. Commands the base does not handle go on to the members'
' collection, which then refreshes the toolbar. The class also loads study instructions
' asynchronously and fetches a study by ID.
Imports System.Data.SqlClient

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels


Partial Public Class StudyViewModel
	Inherits RecordCardBaseViewModel(Of StudyModel)

#Region "Properties"

#Region " ToolBar Tools "
	''' <summary>
	''' Returns True or False to show or hide a tool, and Nothing only when every layer, down to the
	''' finance manager, leaves the key undecided.
	''' </summary>
	Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
		' Counts the ticked rows in the filtered members list; stays 0 when the collection is not
		' loaded, which makes Restore, Revoke and Publish hidden.
		Dim StudyMemberCount As Integer = 0
		If Me.StudyMemberViewModelCollection IsNot Nothing Then
			StudyMemberCount = Me.StudyMemberViewModelCollection.vmFilteredList.Where(Function(x) CType(x, IListItemBaseViewModel).IsSelected).Count
		End If

		' Add and Edit are hidden on tabs 1 and 3 before the base is asked, so no base answer can
		' show them there.
		If (ToolBarItemKey = "EditRecord" Or ToolBarItemKey = "AddRecord") AndAlso (Me.SelectedTabIndex = 1 Or Me.SelectedTabIndex = 3) Then
			Return False
		Else
			Dim result As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
			' While the members' collection is in a view mode other than Summary or 0, only
			' BackScreen and Popout go on to the later checks; every other key is hidden, even one
			' the base would show.
			If Me.StudyMemberViewModelCollection IsNot Nothing AndAlso Me.StudyMemberViewModelCollection.PupilActivityViewMode <> IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary AndAlso Me.StudyMemberViewModelCollection.PupilActivityViewMode <> 0 Then
				Select Case ToolBarItemKey
					Case "BackScreen", "Popout"
					Case Else
						Return False
				End Select
			End If

			' The study-specific keys below are decided only when the base returned Nothing for
			' them.
			If result.HasValue = False Then
				Select Case ToolBarItemKey
					Case "AddStudyItem"
						If ViewMode = TortenixCoreEnums.ViewModeEnum.View AndAlso Me.SelectedTabIndex = 0 Then
							result = True
						Else
							result = False
						End If

					Case "RemoveStudyItem"
						If ViewMode = TortenixCoreEnums.ViewModeEnum.View AndAlso Me.SelectedTabIndex = 0 Then
							' Remove is offered only when a study item is current in the list,
							' since there would be nothing to remove otherwise.
							If Me.StudyItemViewModelCollection.CurrentListViewModel Is Nothing Then
								result = False
							Else
								result = True
							End If
						Else
							result = False
						End If

					' Transfer and Progress need Edit mode on the members tab with the collection
					' loaded.
					Case "TransferStudy"
						If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit AndAlso Me.SelectedTabIndex = 1 AndAlso Me.StudyMemberViewModelCollection IsNot Nothing Then
							result = True
						Else
							result = False
						End If

					Case "ProgressStudy"
						If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit AndAlso Me.SelectedTabIndex = 1 AndAlso Me.StudyMemberViewModelCollection IsNot Nothing Then
							result = True
						Else
							result = False
						End If

					Case "Summary"
						' Summary is offered only when not already in Summary mode and a member is
						' current.
						If ViewMode <> TortenixCoreEnums.ViewModeEnum.View AndAlso Me.SelectedTabIndex = 1 AndAlso Me.StudyMemberViewModelCollection IsNot Nothing AndAlso Me.StudyMemberViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso Me.StudyMemberViewModelCollection.PupilActivityViewMode <> IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary Then
							result = True
						Else
							result = False
						End If

					Case "RestoreItem"
						If ViewMode <> TortenixCoreEnums.ViewModeEnum.View AndAlso Me.SelectedTabIndex = 1 AndAlso Me.StudyMemberViewModelCollection IsNot Nothing AndAlso Me.StudyMemberViewModelCollection.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary Then
							' Restore needs at least one ticked member, and every ticked member
							' must have status "C"; for example, ticking two "C" members and one
							' "O" member hides it.
							If StudyMemberCount = 0 Then
								result = False
							Else
								result = True
								For Each r As StudyMemberViewModel In Me.StudyMemberViewModelCollection.vmFilteredList.Where(Function(x) CType(x, IListItemBaseViewModel).IsSelected)
									If r.Status <> "C" Then
										result = False
										Exit For
									End If
								Next
							End If
						Else
							result = False
						End If

					Case "RevokeItem"
						If ViewMode <> TortenixCoreEnums.ViewModeEnum.View AndAlso Me.SelectedTabIndex = 1 AndAlso Me.StudyMemberViewModelCollection IsNot Nothing AndAlso Me.StudyMemberViewModelCollection.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary Then
							' Revoke follows the same rule as Restore, but every ticked member
							' must have status "O".
							If StudyMemberCount = 0 Then
								result = False
							Else
								result = True
								For Each r As StudyMemberViewModel In Me.StudyMemberViewModelCollection.vmFilteredList.Where(Function(x) CType(x, IListItemBaseViewModel).IsSelected)
									If r.Status <> "O" Then
										result = False
										Exit For
									End If
								Next
							End If
						Else
							result = False
						End If

					Case "PublishStudy"
						' Publish also needs the study itself not to have status "P", and every
						' ticked member must have status "E".
						If ViewMode <> TortenixCoreEnums.ViewModeEnum.View AndAlso Me.StudyStatus <> "P" AndAlso Me.SelectedTabIndex = 1 AndAlso Me.StudyMemberViewModelCollection IsNot Nothing AndAlso Me.StudyMemberViewModelCollection.PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary Then
							result = True
							If StudyMemberCount = 0 Then
								result = False
							Else
								For Each r As StudyMemberViewModel In Me.StudyMemberViewModelCollection.vmFilteredList.Where(Function(x) CType(x, IListItemBaseViewModel).IsSelected)
									If r.Status <> "E" Then
										result = False
										Exit For
									End If
								Next
							End If
						Else
							result = False
						End If

					Case "AddRecord", "EditRecord"
						If Me.SelectedTabIndex = 1 Then
							result = False
							Exit Select
						End If
				End Select
			End If

			' Still undecided: the key is hidden on any tab except the members tab, and on that
			' tab the members' collection is asked.
			If result.HasValue = False Then
				If SelectedTabIndex <> 1 Then
					result = False
				Else
					result = CType(Me.StudyMemberViewModelCollection, PupilActivityViewModelCollection).ShowToolBarTool(ToolBarItemKey)
					If result Is Nothing Then
						' The finance tools need a current member with an invoice transaction
						' whose own tab index is 1; otherwise the key is hidden.
						If Me.StudyMemberViewModelCollection.CurrentStudyMemberViewModel Is Nothing OrElse Me.StudyMemberViewModelCollection.CurrentStudyMemberViewModel.InvoiceTransID Is Nothing OrElse Me.StudyMemberViewModelCollection.CurrentListViewModel.SelectedTabIndex <> 1 Then
							Return False
						End If

						' The finance manager decides using the current member's invoice
						' collection and the focused view model taken as a ledger selection.
						result = Me.FinanceManager.ShowToolBarTool(ToolBarItemKey, Me.StudyMemberViewModelCollection.CurrentListViewModel.DLInvoiceViewModelCollection, CType(FocusedViewModel, Debtor_SelectLedgerViewModel))
					End If
				End If
			End If

			Return result
		End If
	End Function

	Public Overrides Function ShowCommunicationTools() As Boolean
		' Communication tools appear only on the members tab when at least one member is selected.
		If Me.SelectedTabIndex = 1 AndAlso Me.StudyMemberViewModelCollection IsNot Nothing AndAlso Me.StudyMemberViewModelCollection.SelectedViewModelList IsNot Nothing AndAlso CType(Me.StudyMemberViewModelCollection.SelectedViewModelList, Object()).Count > 0 Then
			Return True
		End If

		Return False
	End Function

	Public Overrides Function ShowFilterOnTool() As Boolean
		' The filter-on and filter-off tools never show together because FilterOn rules one in and
		' the other out, and both appear only on the members tab.
		If FilterOn = True OrElse Me.SelectedTabIndex <> 1 OrElse Me.StudyMemberViewModelCollection Is Nothing Then Return False
		Return True
	End Function

	Public Overrides Function ShowFilterOffTool() As Boolean
		If FilterOn = False OrElse Me.SelectedTabIndex <> 1 OrElse Me.StudyMemberViewModelCollection Is Nothing Then Return False
		Return True
	End Function

	Public Overrides Function ShowSelectCheckBoxTool() As Boolean
		If Me.SelectedTabIndex = 1 AndAlso Me.StudyMemberViewModelCollection IsNot Nothing Then
			Return True
		End If
		Return False
	End Function

	Public Overrides Sub SetFilter(Value As Boolean)
		FilterOn = Value
	End Sub

	Public Overrides Sub SelectCheckBox()
		' Toggles the members' selection checkboxes; this tool is offered only on tab 1 with the
		' collection loaded.
		Dim v As Boolean = Me.StudyMemberViewModelCollection.ShowSelectCheckBox
		Me.StudyMemberViewModelCollection.ShowSelectCheckBox = Not v
	End Sub

	''' <summary>
	''' A key the base does not process goes on to the members' collection (EditPupil, AddPupil,
	''' TransferStudy ...), as Group's and Event's do.
	''' </summary>
	Public Overrides Async Function ProcessCommandAsync(Param As String) As Task(Of CommandReplyContext)
		' The base gets the first chance to handle the command, and a handled reply is passed back
		' as it is.
		Dim Reply = Await MyBase.ProcessCommandAsync(Param)
		If Reply.CommandProcessed Then Return Reply
		' The collection receives the study's service type model and description; the toolbar is
		' refreshed after this because a handled command can change member statuses that the
		' Restore, Revoke and Publish checks read.
		If Await Me.StudyMemberViewModelCollection.ProcessActivityCommandAsync(Param, ServiceType_ServiceTypeLK.LKServiceTypeModel, StudyDsc) Then
			RefreshToolBar()
			Return New CommandReplyContext(True)
		End If
		Return New CommandReplyContext(False)
	End Function
#End Region

	Private Sub CalculateStatistics()
	End Sub
#End Region

#Region "Command Handling"
	''' <summary> This function code will read the instructions from the database and update the view model to suit. </summary>
	Private Async Sub ReadInstructions()
		' Instructions_Reading stays True until the reply arrives and is cleared afterwards
		' whether the read worked or not.
		ItemModel.Instructions_Reading = True
		Dim proxy As New StudyProxy
		Dim result As ServerObjectReplyContext(Of String) = Await proxy.GetStudyInstructionsAsync(Me.Study, False)

		If result.Success Then
			ItemModel.Instructions_Read = True
			ItemModel.Instructions = result.ReplyObject
			' Both properties are raised so that bound views update the text and its visibility
			' once the instructions have been read.
			Me.RaisePropertyChanged("Instructions")
			Me.RaisePropertyChanged("Instructions_Visible")
			Me.PropertyModified("Instructions", "", False)
		Else
			DisplayErrorMessage("Get Study Instructions", result.ErrorContext, Nothing)
		End If

		ItemModel.Instructions_Reading = False
	End Sub

	''' <summary> An asynchronous function to get the supplied Study.</summary>
	''' <param name="ID">                    The identifier of the Study to be retrieved.</param>
	''' <param name="IncludeDependantsMask"> (Optional) Mask specifying the include dependants.</param>
	''' <returns> A ServerReplyContext. </returns>
	Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' The overload being called takes only the mask and no ID, so Me.ID is set first for that
		' call to use.
		Me.ID = ID
		Return Await Me.GetItem(IncludeDependantsMask)
	End Function

#End Region
End Class
