Option Explicit On
Option Infer Off

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Models
Imports System.Collections.ObjectModel


Public Class DepartmentViewModel
	Inherits RecordCardBaseViewModel(Of DepartmentModel)

#Region "Static Designer Properties"

	''' <summary>
	''' Property that contains all Property information.  Sets values for a control in the view
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks>Used in the view to set the properties and field data of a control</remarks>
	<VSEditor("tblDepartment", "Department")>
	Public Property Department() As Guid
		Get
			' Design mode returns a fixed value without touching ItemModel or the lookup, so
			' the designer can render without loaded data.
			If Bootstrapper.isDesignMode Then return Guid.Parse("00000000-0000-0000-0000-000000000000")
			' The record being edited takes priority, then the lookup row, and Guid.Empty is
			' returned only when neither exists.
			If ItemModel IsNot Nothing Then
				Return ItemModel.Department
			ElseIf LKDepartmentViewModel IsNot Nothing
				Return LKDepartmentViewModel.GetValue(of Guid)("ID")
			Else
				Return Guid.Empty
			End if
		End Get
		Set(value As Guid)
			' The old value is captured before ChangePropertyValue overwrites it, so
			' PropertyModified receives the value as it was before this assignment.
			Dim a As guid = itemmodel.Department
			If ChangePropertyValue(ItemModel.Department, value, "Department") Then 
				RaisePropertyChanged("Department")
			End If
			' PropertyModified runs on every assignment, including one that leaves the value
			' unchanged and raises no change notification.
			PropertyModified(of Guid)("Department", a, True)
		End Set
	End Property
	''' <summary>
	''' Property that contains Label information.  Sets values for a control in the view
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks>Used in the view to set the properties and field data of a control</remarks>
	Public ReadOnly Property Department_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("Department", label) = False Then
				' The text resource is used only when no user-defined label exists.
				label = EnsembleViewModel.GetTextString("Department", "Department")
			End If
			Return label
		End Get
	End Property
	''' <summary>
	''' Property that sets visibility
	''' </summary>
	''' <returns></returns>
	''' <remarks>Used in the view to set the visibilty of controls</remarks>
	Public ReadOnly Property Department_Visible As Boolean
		Get
			Dim result As CheckVisibilityEnum = UserCodeCheckVisibility("Department")
			Select result
				Case CheckVisibilityEnum.ForceHide
					Return False
				Case CheckVisibilityEnum.ForceUnhide
					Return True
                   Case CheckVisibilityEnum.Normal
					If me.ViewMode = ViewModeEnum.Add Then
						'Needs to be generic to all types....since user Preference code can hide based on bitvalue, depending on how years are toggled.  So. keep for Add
						Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select

		End Get
	End Property
	''' <summary>
	''' Property that sets control tooltip
	''' </summary>
	''' <returns></returns>
	''' <remarks>Used in the view to set the tooltips of controls</remarks>
	Public ReadOnly Property Department_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("Department")
			' An empty user tooltip falls back to the built-in prompt.
			If ToolTip = ""
				Return "Enter Department"
			Else
				Return ToolTip
			End If
		End Get
	End Property

	''' <summary>
	''' Property that contains all Property information.  Sets values for a control in the view
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks>Used in the view to set the properties and field data of a control</remarks>
	<VSEditor("tblDepartment", "DepartmentDsc", MaxLength := 30)>
	Public Property DepartmentDsc() As String
		Get
			If Bootstrapper.isDesignMode Then  Return "(DepartmentDsc Value)"
			If ItemModel IsNot Nothing Then
				Return ItemModel.DepartmentDsc
			ElseIf LKDepartmentViewModel IsNot Nothing
				Return LKDepartmentViewModel.GetValue(of String)("DepartmentDsc")
			Else
				Return Nothing
			End if
		End Get
		Set(value As String)
			' Assigning Nothing is ignored entirely: the description keeps its value and no
			' modification is recorded.
			If value isnot Nothing then
			Dim a As String = itemmodel.DepartmentDsc
			If ChangePropertyValue(ItemModel.DepartmentDsc, value, "DepartmentDsc") Then 
				RaisePropertyChanged("DepartmentDsc")
			End If
			PropertyModified(of String)("DepartmentDsc", a, True)
			End If
		End Set

	End Property
	''' <summary>
	''' Property that contains Label information.  Sets values for a control in the view
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks>Used in the view to set the properties and field data of a control</remarks>
	Public ReadOnly Property DepartmentDsc_Label As String
		Get
			Dim label As String = ""
			If UserGetLabelDsc("DepartmentDsc", label) = False Then
				label = EnsembleViewModel.GetTextString("DepartmentDsc", "Department")
			End If
			Return label
		End Get
	End Property
	''' <summary>
	''' Property that sets visibility
	''' </summary>
	''' <returns></returns>
	''' <remarks>Used in the view to set the visibilty of controls</remarks>
	Public ReadOnly Property DepartmentDsc_Visible As Boolean
		Get
			Dim result As CheckVisibilityEnum = UserCodeCheckVisibility("DepartmentDsc")
			Select result
				Case CheckVisibilityEnum.ForceHide
					Return False
				Case CheckVisibilityEnum.ForceUnhide
					Return True
				Case CheckVisibilityEnum.Normal
					If me.ViewMode = ViewModeEnum.Add
						' In Add mode the description stays hidden until it has a value. In
						' Visual Basic, Nothing = "" is True, so a missing description also
						' hides it.
						If DepartmentDsc = ""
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
	''' <summary>
	''' Property that sets control tooltip
	''' </summary>
	''' <returns></returns>
	''' <remarks>Used in the view to set the tooltips of controls</remarks>
	Public ReadOnly Property DepartmentDsc_ToolTip As String
		Get
			Dim ToolTip As String = UserDefinedToolTip("DepartmentDsc")
			If ToolTip = ""
				Return "Enter DepartmentDsc"
			Else
				Return ToolTip
			End If
		End Get
	End Property
	''' <summary>
	''' Property that sets values for a column in the view
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks>Used in the view to set the properties and field data of a column</remarks>
	Public ReadOnly Property AbbrvDsc As String
		Get
			If bootstrapper.isDesignMode Then return "AB"
			' The abbreviation falls back in order: user-defined, then derived from
			' DisplayName when there is no lookup row, then the lookup row's own.
			Dim r As String = GetAbbrv()
			If r = ""
				If LKViewModel Is nothing
					r = GetAbbreviation(DisplayName)
				Else
					r = LKViewModel.AbbrvDsc
				End If
			End If
			Return r
		End Get
	End Property
	''' <summary>
	''' Property that sets values for a column in the view
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks>Used in the view to set the properties and field data of a column</remarks>
	Public ReadOnly Property DisplayName As String
		Get
			Dim r As String = Me.GetDisplayName
			If r = ""
				If LKViewModel Is nothing
                       ' Nothing is turned into "" so the empty check below treats a missing
                       ' description like a blank one.
                       r = IIf(DepartmentDsc Is Nothing, "", DepartmentDsc)
                       ' The placeholder text appears only for a new record with no description;
                       ' an existing record without one yields "".
                       If r = "" AndAlso itemmodel IsNot Nothing AndAlso itemmodel.IsAdded()
						Return "Adding New Record"
					End If
				Else
					Return LKViewModel.DisplayName
				End If
			End If
               Return r
           End Get
	End Property

	''' <summary>
	''' Property that sets the desired form width
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks>Used in the view to set the width of the RecordCard</remarks>
	Public ReadOnly Property FormWidth As Integer
		Get
			' A user width of zero or less falls back to the default card size of 800 by 300.
			If MyBase.UserGetFormWidth() > 0 Then
				Return MyBase.UserGetFormWidth()
			Else
				Return 800
			End If
		End Get
	End Property
	''' <summary>
	''' Property that sets the desired form height
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks>Used in the view to set the height of the RecordCard</remarks>
	Public ReadOnly Property FormHeight As Integer
		Get
			If MyBase.UserGetFormHeight() > 0 Then
				Return MyBase.UserGetFormHeight()
			Else
				Return 300
			End If
		End Get
	End Property

#End Region

#Region "Public ListBox Collections"

#Region "Private ListBox Collections"

	Private Property vmLK As ObservableCollection(Of ILKDepartmentViewModel)

#End Region

#Region "Visible ListBox Collections"
#End Region

#End Region

#Region " ListBox Properties"

#End Region

#Region "Lookup ViewModels (for rc)"

	Public ReadOnly Property LKDepartmentViewModel As LKDepartmentViewModel
		Get
			Return Me.LKViewModel
		End Get
	End Property

       '==============================================================================================================================================
       ' Department Subs
       '==============================================================================================================================================

#End Region

#Region "Add Views"
#Region "AddView Constructors"
#End Region

#End Region

#Region "List View Specific Code"
#Region "ListViewItemCommand Enablers"
#End Region

#Region "ListViewItemCommand Methods"
#End Region
#End Region

#Region "Generated Code - Recordcard Support"

	Public Sub New()

	End Sub

	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		Me.ParentContainerViewModel = ParentContainerViewModel
		' When no view model is supplied, the parent record card also serves as the parent
		' view model.
		If ViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ViewModel
		End If
	End Sub
	''' <summary>
	''' Sets the lookup values for the View Model.
	''' </summary>
	''' <returns></returns>
	Protected Overrides Function SetLookupValues() As Boolean
		Dim sucess As Boolean = True

		Return sucess
	End Function
	Protected Overrides Sub ClearDependencyLists()
	End Sub
	''' <summary>
	''' Loads all the linked tables, if any to be loaded.  This is called by GetItem overide.
	''' </summary>
	Protected Overrides Sub LoadLinkedTables()
	End Sub
	''' <summary>
	''' Sets the ID for the Subordinate RC to use on Add if needs a parent updated
	''' </summary>
	Public Overrides Sub SetRecordID(ID As Guid)
		'Set this up to be the model's parent ID...since we have one...
		Me.Department = ID
	End Sub

	''' <summary>
	''' Common Factory class for DesignMode
	''' </summary>
	''' <returns></returns>
	Public Shared ReadOnly Property DepartmentViewModel_DesignMode As DepartmentViewModel
		Get
			' Empty models are attached so that design-time bindings resolve through both
			' ItemModel and the lookup view model.
			Dim vm As New DepartmentViewModel()

			Dim m As New DepartmentModel()
			vm.ItemModel = m
			Dim lkm As New LKDepartmentModel()
			Dim lkvm As New LKDepartmentViewModel()
			lkvm.LKDepartmentModel = lkm
			vm.LKViewModel = lkvm
			Return vm

		End Get
	End Property

#Region " Wcf Service calls (GetItem, GetNewItem, GetLookupItem, Save) >>> if NOT Add Only"
	''' <summary>
	''' Retrieves a item from the database via its parent ID
	''' </summary>
	''' <param name="ID"></param>
	''' <returns></returns>
	Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' The ID is set first because the parameterless overload loads whatever record Me.ID
		' names.
		Me.ID = ID
		Dim ParentReply As ServerReplyContext = Await GetItem(IncludeDependantsMask)
		Return ParentReply
	End Function
	Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no update is required, an empty reply is returned and the server is not
		' contacted; ItemModel keeps its current contents.
		If Not UpdateRequired()
			Return New ServerReplyContext
		End If

		LookupsLoaded = Await LoadLookups()
		BeforeGetItem()
		Dim DepartmentProxy As New DepartmentProxy
		Dim m As ServerModelReplyContext(Of DepartmentModel) = Await DepartmentProxy.GetDepartmentAsync(Me.ID, False)
		If m.Success Then
			' A successful call with no model is turned into a not-found failure, and
			' ItemModel is left as it was.
			If m.Model Is Nothing
				m.ResultInformation = ""
				m.Success = False
				m.ErrorContext = New ErrorContext(String.Format("Department with ID {0} not found", ID), "", "")
				Return m.ToServerReplyContext
			End If
			ItemModel = m.Model
			LoadLinkedTables()
			AfterGetItem()
			' An empty property name tells bindings that every property changed, so the whole
			' card rereads the new model.
			MyBase.RaisePropertyChanged("")
			' Modified is cleared after loading, so assigning the fetched model does not count
			' as a user edit.
			MyBase.Modified = False
		End If
		Return m.ToServerReplyContext


	End Function
	Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)

		If LKViewModel Is Nothing
			Using departmentProxy As New DepartmentProxy()
				Dim replyLK As ServerLKModelReplyContext(Of LKDepartmentModel) = Await departmentProxy.DepartmentLookupItemAsync(ID, False)

				If replyLK.Success 
					LKViewModel = New LKDepartmentViewModel With {.LKDepartmentModel = replyLK.Model}
					Await LoadLookups()
				End If

				Return replyLK
			End Using
		End If
		Return New ServerReplyContext
	End Function


	''' <summary>
	''' Updates/Inserts ViewModel to database via its Model
	''' </summary>
	''' <returns></returns>
	Public Overrides Async Function Save() As Task(Of ServerReplyContext)
		' StartScreenUpdate and EndScreenUpdate are both inside this branch, so a failed
		' OKToSave returns without touching the screen.
		Dim SaveReply As ServerReplyContext = OKToSave()

		If SaveReply.Success Then
			StartScreenUpdate("Updating " & DisplayName, 0)

			SaveReply = Await Me.BeforeUpdateUserCode()

			If SaveReply.Success Then
				Dim DepartmentProxy As New DepartmentProxy
				' An unchanged record sends nothing to the server, and the reply from
				' BeforeUpdateUserCode is returned as is.
				If ItemModel.IsAddedOrModifiedOrDeleted Then
					UpdateStages += 1
					SaveReply = Await DepartmentProxy.UpdateDepartmentAsync(Me.ItemModel, False)
					UpdateProgress += 1

					If SaveReply.Success then
						Dim ViewModel As LKDepartmentViewModelCollection = Nothing
						' The shared lookup list is captured only when the console is showing
						' the department collection. Otherwise it stays Nothing and only the
						' sync update runs.
						If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKDepartmentViewModelCollection
							ViewModel = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
						End If

						SaveReply = Await Me.AfterUpdateUserCode()
						If SaveReply.Success Then
							Modified = False
							' UpdateLKData must run before AcceptAllChanges because it
							' branches on WasAddedOrModified, WasAdded and WasDeleted.
							Await UpdateLKData(DepartmentProxy, ViewModel)
							If ViewModel IsNot Nothing
								' The list is refreshed after its entry has been added,
								' replaced or removed, so the display shows the saved state.
								ViewModel.RefreshLookupList()
							End If

							RaisePropertyChanged("LKViewModel")
							ItemModel.AcceptAllChanges()
						End If
					End If
				End If
			End If
			EndScreenUpdate()
		End If
		Return SaveReply

	End Function
#End Region

	''' <summary>
	''' This pushes the saved change to the sync queue and then mirrors it in the shared lookup
	''' list. An addition appends an entry, a modification replaces the matching entry's model,
	''' and a deletion removes the entry.
	''' </summary>
	Async Function UpdateLKData(DepartmentProxy As DepartmentProxy, LKDepartmentViewModelCollection As LKDepartmentViewModelCollection) As Task

		If ItemModel.WasAddedOrModified Then
			Dim s As syncDepartmentModel
			s = New syncDepartmentModel()
			With s
				.Department = Department
				.DepartmentDsc = DepartmentDsc
				.Archive = Archive
			End With


			'testing client -> callqueue -> Server(no LK retrieval)-- so I don't need an LK return
			Await DepartmentProxy.UpdateDepartmentToSyncAsync(True, s, False)

			If LKDepartmentViewModelCollection IsNot Nothing
				' The lookup row is fetched from the server after the sync update, so the list
				' holds the server's version of the row rather than the local model.
				Dim mLK As ServerLKModelReplyContext(Of LKDepartmentModel) = Await DepartmentProxy.DepartmentLookupItemAsync(Department, False)
				If mLK.Success
					If mLK.Model IsNot Nothing
						Dim lk As Models.LKDepartmentModel = mLK.Model
						Dim xvLK As LKDepartmentViewModel
						If ItemModel.WasAdded
							If LKDepartmentViewModelCollection.vmLK IsNot Nothing
								LKDepartmentViewModelCollection.vmLK.Add(New LKDepartmentViewModel With {.LKDepartmentModel = lk})
							End If
						Else
							xvLK = LKDepartmentViewModelCollection.vmLK.Where(Function(ex) ex.ID = Department).FirstOrDefault
							If LKDepartmentViewModelCollection IsNot Nothing
								xvLK.LKDepartmentModel = lk
							End If
						End If
					End If
				End If
			End If
           ElseIf ItemModel.WasDeleted
			Dim xvLK As LKDepartmentViewModel
			'Add lookup processing
			Dim xLK As LKDepartmentModel
			xvLK = Nothing
			' The entry is removed from the list before the sync delete is queued.
			If LKDepartmentViewModelCollection IsNot Nothing
				xvLK = LKDepartmentViewModelCollection.vmLK.Where(Function(ex) ex.ID = Department).FirstOrDefault
				xLK = xvLK.LKDepartmentModel
				LKDepartmentViewModelCollection.vmLK.Remove(xvLK)
			End If
			Await DepartmentProxy.DeleteDepartmentToSyncAsync(True, Department, False)
           End If
	End Function
	''' <summary>
	''' This overload has no list to maintain, so it only queues the sync update or delete.
	''' </summary>
	Async Function UpdateLKData(DepartmentProxy As DepartmentProxy) As Task
		If ItemModel.WasAddedOrModified
			Dim s As syncDepartmentModel
			s = New syncDepartmentModel()
			With s
				.Department = Department
				.DepartmentDsc = DepartmentDsc
				.Archive = Archive
			End With
			Await DepartmentProxy.UpdateDepartmentToSyncAsync(True, s, False)
		ElseIf ItemModel.WasDeleted
			Await DepartmentProxy.DeleteDepartmentToSyncAsync(True, Department, False)
		End If
	End Function

       '==============================================================================================================================================
       ' Common Subs
       '==============================================================================================================================================

	''' <summary>
	''' Loads all the lookups for the ViewModel.
	''' </summary>
	''' <returns></returns>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		' This view model has no lookups to load, so loading always reports success.
		LookupsLoaded = True
		Return Await Task.FromResult(True)
	End Function

#End Region


End Class
