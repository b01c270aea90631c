Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class DisabilityViewModel
	Inherits RecordCardBaseViewModel(Of DisabilityModel)

#Region "Properties"

	<VSEditor("tblDisability", "Disability")>
	Public Property Disability As System.Guid
		Get
			If Bootstrapper.IsDesignMode Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf Me.ItemModel IsNot Nothing Then
				Return Me.ItemModel.Disability
			ElseIf Me.LKDisabilityViewModel IsNot Nothing Then
				Return Me.LKDisabilityViewModel.GetValue(Of System.Guid)("ID")
			Else
				' Nothing for a Guid is Guid.Empty.
				Return Nothing
			End If
		End Get
		Set(value As System.Guid)
			If Me.ItemModel IsNot Nothing Then
				Dim OldValue As System.Guid = Me.ItemModel.Disability
				If Me.ChangePropertyValue(Of System.Guid)(Me.ItemModel.Disability, value, "Disability") Then
					Me.RaisePropertyChanged("Disability")
				End If
				' PropertyModified runs whether or not ChangePropertyValue reported a change, so
				' an unchanged assignment still reaches it with the old value.
				Me.PropertyModified(Of System.Guid)("Disability", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Disability_Label As String
		Get
			Dim Label As String = ""
			' A user-defined label wins over the language string. "Disability" is only the default
			' text.
			If Not Me.UserGetLabelDsc("Disability", Label) Then
				Label = XperiosLanguage.GetLanguageString("Disability", "Disability")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property Disability_Visible As Boolean
		Get
			' Notspecified shows the field. Any value not listed hides it.
			Select Case Me.UserCodeCheckVisibility("Disability")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Disability_ToolTip As String
		Get
			Dim ToolTip As String = Me.UserDefinedToolTip("Disability")
			' The language string is used when no user tooltip is set. Nothing also compares equal
			' to "".
			If ToolTip = "" Then
				ToolTip = XperiosLanguage.GetLanguageString("Disability_ToolTip", "Enter Disability")
			End If
			Return ToolTip
		End Get
	End Property

	<VSEditor("tblDisability", "DisabilityDsc", MaxLength:=500)>
	Public Property DisabilityDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "(DisabilityDsc Value)"
			ElseIf Me.ItemModel IsNot Nothing Then
				Return Me.ItemModel.DisabilityDsc
			ElseIf Me.LKDisabilityViewModel IsNot Nothing Then
				Return Me.LKDisabilityViewModel.GetValue(Of String)("DisabilityDsc")
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' Assigning Nothing is ignored here and leaves the stored description as it was. The
			' Disability setter has no such guard.
			If value IsNot Nothing AndAlso Me.ItemModel IsNot Nothing Then
				Dim OldValue As String = Me.ItemModel.DisabilityDsc
				If Me.ChangePropertyValue(Of String)(Me.ItemModel.DisabilityDsc, value, "DisabilityDsc") Then
					Me.RaisePropertyChanged("DisabilityDsc")
				End If
				Me.PropertyModified(Of String)("DisabilityDsc", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property DisabilityDsc_Label As String
		Get
			Dim Label As String = ""
			If Not Me.UserGetLabelDsc("DisabilityDsc", Label) Then
				Label = XperiosLanguage.GetLanguageString("DisabilityDsc", "Disability")
			End If
			Return Label
		End Get
	End Property

	Public ReadOnly Property DisabilityDsc_Visible As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("DisabilityDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In VB, comparing with "" is also true for Nothing, so a missing
						' description hides the field in View mode just as an empty one does.
						If Me.DisabilityDsc = "" Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property DisabilityDsc_ToolTip As String
		Get
			Dim ToolTip As String = Me.UserDefinedToolTip("DisabilityDsc")
			If ToolTip = "" Then
				ToolTip = XperiosLanguage.GetLanguageString("DisabilityDsc_ToolTip", "Enter Disability")
			End If
			Return ToolTip
		End Get
	End Property

	Public ReadOnly Property AbbrvDsc As String
		Get
			If Bootstrapper.IsDesignMode Then
				Return "AB"
			Else
				' The fallback order is the user abbreviation, then the lookup's, then one derived
				' from DisplayName.
				Dim Abbrv As String = Me.GetAbbrv()
				If Abbrv = "" Then
					If Me.LKViewModel Is Nothing Then
						Abbrv = CoreFunctions.GetAbbreviation(Me.DisplayName)
					Else
						Abbrv = Me.LKViewModel.AbbrvDsc
					End If
				End If
				Return Abbrv
			End If
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName As String
		Get
			' A user display name wins. Otherwise the lookup's name is used, or without a lookup
			' the description.
			Dim Name As String = Me.GetDisplayName()
			If Name = "" Then
				If Me.LKViewModel Is Nothing Then
					Name = If(Me.DisabilityDsc Is Nothing, "", Me.DisabilityDsc)
					' A newly added record with no description yet shows a placeholder name.
					If Name = "" AndAlso Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.IsAdded() Then
						Name = "Adding New Record"
					End If
				Else
					Name = Me.LKViewModel.DisplayName
				End If
			End If
			Return Name
		End Get
	End Property

	Public ReadOnly Property LKDisabilityViewModel As LKDisabilityViewModel
		Get
			' CType throws InvalidCastException if LKViewModel holds any other type. Nothing
			' passes through as Nothing.
			Return CType(Me.LKViewModel, LKDisabilityViewModel)
		End Get
	End Property

	Private Property ParentExtractViewModel As DisabilityViewModel

#End Region

#Region "Constructors"

	Public Sub New()
		' need an empty constructor to support generics.
	End Sub

	''' <summary>
	''' InitialiseViewModel is called last, after the root, parent and complex flags are set.
	''' </summary>
	Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
		Me.SetRootViewModel(RootViewModel)
		Me.ParentViewModel = ParentViewModel
		Me.ComplexViewModel = ComplexViewModel

		MyBase.InitialiseViewModel()
	End Sub

#End Region

#Region "Loading"

	''' <summary>
	''' This record has no lookup values to set, so it always reports success.
	''' </summary>
	Protected Overrides Function SetLookupValues() As Boolean

		Return True
	End Function

	Public Overrides Sub SetParentExtractViewModel(ByVal ParentExtractViewModel As IRecordCardBaseViewModel)

		Me.ParentExtractViewModel = ParentExtractViewModel

	End Sub

	Protected Overrides Sub ClearDependencyLists()


	End Sub

	Public Overrides Sub SetRecordID(ID As System.Guid)

		' This goes through the Disability setter, which only writes when ItemModel is loaded, so
		' before a load the ID is ignored.
		Me.Disability = ID

	End Sub

	Public Overrides Async Function GetItemAsync(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		Me.ID = ID

		Return Await Me.GetItemAsync(IncludeDependantsMask)

	End Function

	''' <summary>
	''' Returns a ServerReplyContext object (Success, Associations, Information, Warning, Errors etc...) which MUST always be returned 
	''' from all future data retrieval calls.  This object contains the data driver(result) which may also 
	''' be returned (the Item model or Item Collection Model).
	''' </summary>
	''' <returns></returns>
	''' <remarks>This is called from the UI layer to request data from this ViewModel</remarks>
	Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)


		Me.IncludeDependantsMask = IncludeDependantsMask

		'take a copy of the filters and parameters used during the initial search (if any, else default filters for this view model)
		If Not Await Me.UpdateRequiredAsync() Then Return New ServerReplyContext

		Me.LookupsLoaded = Await Me.LoadLookupsAsync

		Me.BeforeGetItem()

		'Execute the main data proxy call here
		Dim Proxy As New DisabilityProxy(Me.UseMaster)
		Dim Reply = Await Proxy.GetDisabilityModelAsync(Me.ID)

		If Reply.Success Then

			' A successful reply with no model is turned into a failure, so callers never get
			' Success with an empty record.
			If Reply.Model Is Nothing Then
				'This should never happen unless the record has been physically deleted from the DB - 
				'flag an error here so the user knows this record cannot be loaded and needs to be removed from their grid.
				Reply.ResultInformation = ""
				Reply.Success = False
				Reply.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("Disability with ID {0} not found", Me.ID))

				Return Reply.ToServerReplyContext()
			End If

			' ItemModel is set before the linked tables and AfterGetItemAsync run. Modified is
			' cleared only after both, so edits those hooks make do not leave a freshly loaded
			' record marked as changed.
			Me.ItemModel = Reply.Model

			'Each detail view model will need their LoadLinkedTables method calling here
			' call each view models LoadLinkedTables method here (each view model defined with a documentbasemodelcollection, plus any other linked tables (single models))
			Await Me.LoadLinkedTablesAsync()

			'Do any post process work here, app specific, add in any final custom methods etc...
			Await Me.AfterGetItemAsync()

			'mark the view model as Not modified since we have just loaded the data.
			Me.Modified = False

		End If

		Return Reply.ToServerReplyContext()
	End Function

	''' <summary>
	''' Returns a ServerReplyContext object (Success, Associations, Information, Warning, Errors etc...) which MUST always be returned 
	''' from all future data retrieval calls.  This object contains the data driver(result) which may also 
	''' be returned (the Item model or Item Collection Model).
	''' </summary>
	''' <returns></returns>
	''' <remarks>This is called from the UI layer to request data from this ViewModel</remarks>
	Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

		' This returns at once when a lookup is already attached, so the lookup is fetched once
		' per view model.
		If Me.LKViewModel IsNot Nothing Then Return New ServerReplyContext

		Using Proxy As New DisabilityProxy(Me.UseMaster)

			Dim Reply = Await Proxy.DisabilityLookupItemAsync(Me.ID)

			If Reply.Success Then

				Me.LKViewModel = New LKDisabilityViewModel With {
					.LKDisabilityModel = Reply.Model
				}


				'do any automated lookups (for active collections)
				Await Me.LoadLookupsAsync()

			End If

			Return Reply

		End Using

	End Function

	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

		Return Await Task.FromResult(New ServerReplyContext)

	End Function

#End Region

#Region "Update"

	''' <summary>
	''' Returns a ServerReplyContext object (Success, Associations, Information, Warning, Errors etc...) which MUST always be returned 
	''' from all future data retrieval calls.  This object contains the data driver(result) which may also 
	''' be returned (the Item model or Item Collection Model).
	''' </summary>
	''' <returns></returns>
	''' <remarks>This is called from the UI layer to request data from this ViewModel</remarks>
	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

		Dim Reply As ServerReplyContext

		'Do any user defined pre-processing here before we commit any local or remote data changes:
		Reply = Await Me.BeforeUpdateProcessUserCodeAsync()


		If Reply.Success Then

			'create a proxy to update the data
			Dim Proxy As New DisabilityProxy(Me.UseMaster)

			'Send to the database (if we have changes)
			If Me.ItemModel.IsAddedOrModifiedOrDeleted Then

				'Allow the user to override and populate linked properties:
				'e.g. This is a good place to set linked properties that changed during edit.
				Reply = Await Me.BeforeUpdateUserCodeAsync()

				' UpdateStages and UpdateProgress each go up by one around the single proxy
				' update.
				Me.UpdateStages += 1

				Reply = Await Proxy.UpdateDisabilityModelAsync(Me.ItemModel)

				Me.UpdateProgress += 1

				If Reply.Success Then

					'allow the user to add any custom code here
					Reply = Await Me.AfterUpdateUserCodeAsync()

					If Reply.Success Then

						'Update succeeded, we can now commit our changes (if successful):
						Me.Modified = False

						'Update lk, if is has chnages.
						Dim LKVMC As LKDisabilityViewModelCollection = Nothing
						If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKDisabilityViewModelCollection Then
							LKVMC = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
						End If
						' UpdateLKDataAsync branches on the item's WasAdded, WasModified and
						' WasDeleted state, so it is called before AcceptAllChanges. LKVMC stays
						' Nothing unless the console is showing disability lookups, and then only
						' the sync store is written.
						Await Me.UpdateLKDataAsync(Proxy, LKVMC)

						' The list is refreshed after its rows were changed above, so the added or
						' edited row shows without a server reload.
						If LKVMC IsNot Nothing Then LKVMC.RefreshLookupList()
						Me.RaisePropertyChanged("LKViewModel")

						Me.ItemModel.AcceptAllChanges()

					End If

				End If

			End If


			' This post-processing also runs when there were no changes to send, as long as every
			' earlier step succeeded.
			If Reply.Success Then
				'Do any user defined post-processing here before we  commit any local or remote data changes:
				Reply = Await Me.AfterUpdateProcessUserCodeAsync()

			End If

		End If

		Return Reply

	End Function

	''' <summary>
	''' This is a hook into the automatic Lookup items update process.  Mainly used for processing Collection items
	''' e.g. DocumentViewCollection.
	''' This method is called with a valid Connection object and the result is not committed.
	''' </summary>
	''' <param name="DisabilityProxy"></param>
	''' <param name="LKDisabilityViewModelCollection"></param>
	''' <remarks></remarks>
	Public Async Function UpdateLKDataAsync(DisabilityProxy As DisabilityProxy, LKDisabilityViewModelCollection As LKDisabilityViewModelCollection) As Task
		' Update the lookup record in our Document view collection:
		' This is really to keep the user experience as snapy as possible - so no need to reload the list from the server
		' since we know we have only created / updated one lookup record that resides in the list of lookups

		If Me.ItemModel.WasAddedOrModified Then

			' The sync copy is built from the view model's current values. Archive is set after
			' the initialiser.
			Dim LKDisabilityModel As New DisabilityModel With {
				.Disability = Me.Disability,
					.DisabilityDsc = Me.DisabilityDsc
				}

			LKDisabilityModel.Archive = Me.Archive
			Dim Reply = Await DisabilityProxy.UpdateDisabilityToSyncAsync(True, LKDisabilityModel)

			If LKDisabilityViewModelCollection IsNot Nothing Then
				' The lookup row is fetched again from the service rather than built locally, so
				' the list holds the same shape the server returns.
				Dim LookupModelReply = Await DisabilityProxy.DisabilityLookupItemAsync(Me.Disability)

				If LookupModelReply.Success AndAlso LookupModelReply.Model IsNot Nothing Then
					Dim LKDisabilityModel_2 = LookupModelReply.Model

					' Add:
					If Me.ItemModel.WasAdded Then

						' A new record's row is added to the list and made the current lookup.
						' Nothing is added when VMLK is Nothing.
						If LKDisabilityViewModelCollection.VMLK IsNot Nothing Then
							' add new or updated details lookup record to the existing task:
							Dim LKDisabilityViewModel As LKDisabilityViewModel = New LKDisabilityViewModel With {
								.LKDisabilityModel = LKDisabilityModel_2
							}
							LKDisabilityViewModelCollection.VMLK.Add(LKDisabilityViewModel)

							' Note - we could also set lk here but when call setlk after it will be null lk
							Await LKDisabilityViewModelCollection.SetCurrentLKViewModelAsync(LKDisabilityViewModel)
						End If
					Else

						'Update record in Disability in lk collection while Updating with DB changes, this is coming from server as its designed in this way to update lk, hence just replacing record
						If LKDisabilityViewModelCollection IsNot Nothing AndAlso LKDisabilityViewModelCollection.VMLK IsNot Nothing Then
							'I have applied this Updated logic, as currently this is only for simple bullet rows, not row
							Dim CurLKDisabilityViewModel = LKDisabilityViewModelCollection.VMLK.Where(Function(m) m.ID = Me.Disability).FirstOrDefault
							' For an edit, only the model of the existing row with the same ID is
							' replaced. If the row is not in the list, nothing is added.
							If CurLKDisabilityViewModel IsNot Nothing Then
								CurLKDisabilityViewModel.LKDisabilityModel = LKDisabilityModel_2
							End If
						End If
					End If
				End If
			End If

		ElseIf Me.ItemModel.WasDeleted Then

			Dim LKDisabilityViewModel As LKDisabilityViewModel = Nothing

			'Update Data With Dependents, The lookup record will already have been removed while warn user to close record (if is is open)
			If LKDisabilityViewModelCollection IsNot Nothing AndAlso LKDisabilityViewModelCollection.VMLK IsNot Nothing Then
				LKDisabilityViewModel = LKDisabilityViewModelCollection.VMLK.Where(Function(m) m.ID = Me.Disability).FirstOrDefault

				If LKDisabilityViewModel IsNot Nothing Then
					Dim LKDisabilityModel As LKDisabilityModel = LKDisabilityViewModel.LKDisabilityModel

					' The row is removed from the list before the sync store delete. If the
					' filtered list is now empty the current lookup is cleared, otherwise
					' SetSelectedAsync is called with -1.
					LKDisabilityViewModelCollection.VMLK.Remove(LKDisabilityViewModel)

					If LKDisabilityViewModelCollection.VMFilteredLK.Count = 0 Then
						Await LKDisabilityViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
					Else
						Await LKDisabilityViewModelCollection.SetSelectedAsync(-1)
					End If
				End If
			End If

			' The sync store delete runs whether or not a matching row was found in the list.
			Dim Reply = Await DisabilityProxy.DeleteDisabilityToSyncAsync(True, Me.Disability)
		End If

	End Function

	''' <summary>
	''' This is a hook into the automatic Lookup items update process.  Mainly used for processing Collection items
	''' e.g. DocumentViewCollection.
	''' This method is called with a valid Connection object and the result is not committed.
	''' </summary>
	''' <param name="DisabilityProxy"></param>
	''' <remarks></remarks>
	Public Async Function UpdateLKDataAsync(DisabilityProxy As DisabilityProxy) As Task
		' This overload only keeps the sync store in step and leaves any on-screen lookup list
		' untouched.
		If Me.ItemModel.WasAddedOrModified Then
			Dim LKDisabilityModel As New DisabilityModel With {
								.Disability = Me.Disability,
									.DisabilityDsc = Me.DisabilityDsc
								}

			LKDisabilityModel.Archive = Me.Archive
			Dim Reply = Await DisabilityProxy.UpdateDisabilityToSyncAsync(True, LKDisabilityModel)
		Else
			If Me.ItemModel.WasDeleted Then
				Dim Reply = Await DisabilityProxy.DeleteDisabilityToSyncAsync(True, Me.Disability)
			End If
		End If
	End Function

#End Region

#Region "Lookup Items Only"

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		' There are no lookups to load for this record, so it is only flagged as loaded.
		Me.LookupsLoaded = True

		Return Await Task.FromResult(True)
	End Function

#End Region

End Class
