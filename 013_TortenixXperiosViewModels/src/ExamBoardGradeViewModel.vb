' Wraps one exam board grade record for editing in a list. Each field is read from the loaded
' model, or, when no model is loaded, from the lookup view model by column name. Edits are written
' back to the model, and the item and its attached parent collection are flagged as modified.
' Label, visibility and tooltip properties check user overrides first and then fall back to
' language strings. Loading runs the update check, the proxy fetch and the after-get hooks in that
' order. Saving runs the before-update hook, the proxy update, the after-update hook and then a
' push to sync.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' ExamBoardGradeViewModel
''' </summary>
Public Class ExamBoardGradeViewModel
	Inherits ListModifyItemBaseViewModel

#Region "Code"

	''' <summary>
	''' Returns the base ParentListCollection as the typed collection, so setters and RootViewModel
	''' can reach its Modified flag and root.
	''' </summary>
	Public ReadOnly Property ParentCollection As ExamBoardGradeViewModelCollection
		Get
			Return ParentListCollection
		End Get
	End Property


#End Region

#Region "Model and Properties"

	Public Property ItemModel As ExamBoardGradeModel
	Get
		Return ItemModelBase
	End Get
	Set(value As ExamBoardGradeModel)
		ItemModelBase = value
	End Set
	End Property


#Region "Properties"

	<VSEditor("tblExamBoardGrade", "Archive")>
	Public Property Archive As Boolean
	Get
		' Order of precedence is design mode, then the loaded model, then the lookup row, then the
		' default; in design mode Nothing becomes False for a Boolean.
		If Bootstrapper.IsDesignMode Then
			Return Nothing
		Else If ItemModel IsNot Nothing Then
			Return ItemModel.Archive
		Else If LKExamBoardGradeViewModel IsNot Nothing Then
			Return LKExamBoardGradeViewModel.GetValue(Of Boolean)("Archive")
		End If
		Return Nothing
	End Get
	Set(value As Boolean)
		' Writes are silently dropped when only lookup data is present, so rows backed only by a
		' lookup cannot be edited.
		If ItemModel Is Nothing Then Return

		' The old value is captured before ChangePropertyValue overwrites it so PropertyModified
		' can receive the before value.
		Dim __OrigVal As Boolean = ItemModel.Archive
		If (ChangePropertyValue(ItemModel.Archive, value, "Archive")) Then
			RaisePropertyChanged("Archive")
		End If
		' Runs even when ChangePropertyValue reports no change, so assigning the same value still
		' marks the model and item dirty.
		ItemModel.MarkAsModified()
		If Attached Then ParentCollection.Modified = True
		Modified = True
		PropertyModified(Of Boolean)("Archive", __OrigVal, True)
	End Set
	End Property
	Public ReadOnly Property Archive_Label As String
	Get
		Dim ret As String = ""
		' UserGetLabelDsc fills ret by reference and returns True when a user label exists;
		' otherwise the language string is used, with the English text as its default.
		If Not UserGetLabelDsc("Archive", ret) Then
			ret = XperiosLanguage.GetLanguageString("Archive", "Archive")
		End If
		Return ret
	End Get
	End Property
	Public ReadOnly Property Archive_Visible As Boolean
	Get
		' Notspecified is treated like Show, and any other enum value hides the field.
		Select Case UserCodeCheckVisibility("Archive")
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
	Public ReadOnly Property Archive_ToolTip As String
	Get
		Dim s As String = UserDefinedToolTip("Archive")
		' In Visual Basic, comparing with "" is also True when s is Nothing, so a missing user
		' tooltip falls back to the language string.
		If (s = "") Then
			s = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
		End If
		Return s
	End Get
	End Property


	<VSEditor("tblExamBoardGrade", "ExamBoard")>
	Public Property ExamBoard As Guid
	Get
		If Bootstrapper.IsDesignMode Then
			' Nothing converts to Guid.Empty for this Guid property.
			Return Nothing
		Else If ItemModel IsNot Nothing Then
			Return ItemModel.ExamBoard
		Else If LKExamBoardGradeViewModel IsNot Nothing Then
			Return LKExamBoardGradeViewModel.GetValue(Of Guid)("ExamBoard")
		End If
		Return Nothing
	End Get
	Set(value As Guid)
		If ItemModel Is Nothing Then Return

		Dim __OrigVal As Guid = ItemModel.ExamBoard
		If (ChangePropertyValue(ItemModel.ExamBoard, value, "ExamBoard")) Then
			RaisePropertyChanged("ExamBoard")
			' Also raises a change notice for ExamBoard_ExamBoardLK, so bindings on that name
			' refresh whenever the board key changes.
			RaisePropertyChanged("ExamBoard_ExamBoardLK")
		End If
		ItemModel.MarkAsModified()
		If Attached Then ParentCollection.Modified = True
		Modified = True
		PropertyModified(Of Guid)("ExamBoard", __OrigVal, True)
	End Set
	End Property
	Public ReadOnly Property ExamBoard_Label As String
	Get
		Dim ret As String = ""
		If Not UserGetLabelDsc("ExamBoard", ret) Then
			ret = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
		End If
		Return ret
	End Get
	End Property
	Public ReadOnly Property ExamBoard_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("ExamBoard")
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
	Public ReadOnly Property ExamBoard_ToolTip As String
	Get
		Dim s As String = UserDefinedToolTip("ExamBoard")
		If (s = "") Then
			s = XperiosLanguage.GetLanguageString("ExamBoard_ToolTip", "Enter Exam Board")
		End If
		Return s
	End Get
	End Property


	<VSEditor("tblExamBoardGrade", "ExamBoardGrade")>
	Public Property ExamBoardGrade As Guid
	Get
		If Bootstrapper.IsDesignMode Then
			Return Nothing
		Else If ItemModel IsNot Nothing Then
			Return ItemModel.ExamBoardGrade
		Else If LKExamBoardGradeViewModel IsNot Nothing Then
			' The lookup row keeps this record's key under the column "ID", not "ExamBoardGrade".
			Return LKExamBoardGradeViewModel.GetValue(Of Guid)("ID")
		End If
		Return Nothing
	End Get
	Set(value As Guid)
		If ItemModel Is Nothing Then Return

		Dim __OrigVal As Guid = ItemModel.ExamBoardGrade
		If (ChangePropertyValue(ItemModel.ExamBoardGrade, value, "ExamBoardGrade")) Then
			RaisePropertyChanged("ExamBoardGrade")
		End If
		ItemModel.MarkAsModified()
		If Attached Then ParentCollection.Modified = True
		Modified = True
		PropertyModified(Of Guid)("ExamBoardGrade", __OrigVal, True)
	End Set
	End Property
	Public ReadOnly Property ExamBoardGrade_Label As String
	Get
		Dim ret As String = ""
		If Not UserGetLabelDsc("ExamBoardGrade", ret) Then
			ret = XperiosLanguage.GetLanguageString("ExamBoardGrade", "Exam Board Grade")
		End If
		Return ret
	End Get
	End Property
	Public ReadOnly Property ExamBoardGrade_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("ExamBoardGrade")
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
	Public ReadOnly Property ExamBoardGrade_ToolTip As String
	Get
		Dim s As String = UserDefinedToolTip("ExamBoardGrade")
		If (s = "") Then
			s = XperiosLanguage.GetLanguageString("ExamBoardGrade_ToolTip", "Enter Exam Board Grade")
		End If
		Return s
	End Get
	End Property


	<VSEditor("tblExamBoardGrade", "ExamBoardGradeDsc", MaxLength:=50)>
	Public Property ExamBoardGradeDsc As String
	Get
		If Bootstrapper.IsDesignMode Then
			' Placeholder text shown only in the designer.
			Return "(ExamBoardGradeDsc Value)"
		Else If ItemModel IsNot Nothing Then
			Return ItemModel.ExamBoardGradeDsc
		Else If LKExamBoardGradeViewModel IsNot Nothing Then
			Return LKExamBoardGradeViewModel.GetValue(Of String)("ExamBoardGradeDsc")
		End If
		Return Nothing
	End Get
	Set(value As String)
		' Nothing is rejected but an empty string is accepted; the MaxLength of 50 in the
		' attribute is not checked here.
		If value Is Nothing Then
			Return
		End If
		If ItemModel Is Nothing Then Return

		Dim __OrigVal As String = ItemModel.ExamBoardGradeDsc
		If (ChangePropertyValue(ItemModel.ExamBoardGradeDsc, value, "ExamBoardGradeDsc")) Then
			RaisePropertyChanged("ExamBoardGradeDsc")
		End If
		ItemModel.MarkAsModified()
		If Attached Then ParentCollection.Modified = True
		Modified = True
		PropertyModified(Of String)("ExamBoardGradeDsc", __OrigVal, True)
	End Set
	End Property
	Public ReadOnly Property ExamBoardGradeDsc_Label As String
	Get
		Dim ret As String = ""
		If Not UserGetLabelDsc("ExamBoardGradeDsc", ret) Then
			ret = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc", "Exam Board Grade")
		End If
		Return ret
	End Get
	End Property
	Public ReadOnly Property ExamBoardGradeDsc_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("ExamBoardGradeDsc")
		Case TortenixCoreEnums.CheckVisibilityEnum.Hide
			Return False
		Case TortenixCoreEnums.CheckVisibilityEnum.Show
			Return True
		Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
			Select Case ViewMode
			Case DataViewMode.View
				' In View mode with no user rule, an empty or Nothing description hides the field.
				' For example, "" gives False and "A*" gives True. Other view modes fall through
				' to True.
				If ((ExamBoardGradeDsc) = "") Then
					Return False
				Else
					Return True
				End If
			End Select
			Return True
		Case Else
			Return False
		End Select
	End Get
	End Property
	Public ReadOnly Property ExamBoardGradeDsc_ToolTip As String
	Get
		Dim s As String = UserDefinedToolTip("ExamBoardGradeDsc")
		If (s = "") Then
			s = XperiosLanguage.GetLanguageString("ExamBoardGradeDsc_ToolTip", "Enter Exam Board Grade")
		End If
		Return s
	End Get
	End Property


#End Region

#Region "Lookup Properties"

	''' <summary>
	''' Casts the base LKViewModel; field getters consult it only when ItemModel is Nothing.
	''' </summary>
	Public ReadOnly Property LKExamBoardGradeViewModel As LKExamBoardGradeViewModel
	Get
		Return CType(LKViewModel, LKExamBoardGradeViewModel)
	End Get
	End Property

#End Region

#End Region

	Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
		Get
			' The root is resolved through the collection, so an item created without a collection
			' has no root.
			If ParentCollection Is Nothing Then Return Nothing
			Return ParentCollection.RootViewModel
		End Get
	End Property

#Region "Constructors and Init"

	Sub New(ParentCollection As ExamBoardGradeViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
		Me.ParentListCollection = ParentCollection
		' The null-conditional leaves ParentViewModel as Nothing when the item is created without
		' a collection.
		Me.ParentViewModel = ParentCollection?.ParentViewModel
		Me.ItemModelBase = ItemModel
		Me.LKViewModel = LKViewModel
		Me.Attached = Attach
		Me.ComplexViewModel = ComplexViewModel
		If Attach Then
			' Only attached items are added to the collection's VmList; detached items exist
			' alone.
			Me.ParentCollection.VmList.Add(Me)
		End If
		Me.ItemTypeDsc = "ExamBoardGrades"
		' Runs after all fields are assigned, so initialisation sees the parent, model and lookup.
		InitialiseViewModel
		Return
	End Sub

	Protected Overrides Sub InitLookupViewModel()
		' Starts with a new, empty lookup model.
		Dim vm As New LKExamBoardGradeViewModel With {        .LKExamBoardGradeModel = New LKExamBoardGradeModel()}
		MyBase.LKViewModel = vm
		Return
	End Sub

#End Region


#Region "EnsureItemLoadedAsync"

	Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
		
		' An already loaded item returns a fresh reply without any fetch. Otherwise ExamBoardGrade
		' supplies the key, and with no model it comes from the lookup's "ID" column.
		If ItemModel IsNot Nothing Then
			Return New ServerReplyContext()
		End If
		
		Return Await GetItemAsync()
	End Function

#End Region

#Region "GetItemAsync"


	Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
		' Fetches using the current key from ExamBoardGrade.
		Return Await GetItemAsync(ExamBoardGrade, IncludeDependantsMask)
	End Function

	Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		' The mask is stored on the instance before the early exit below, so it is kept even when
		' no fetch happens.
		Me.IncludeDependantsMask = IncludeDependantsMask
		' When no update is required, an empty reply is returned and the current model is left as
		' is.
		If Await UpdateRequiredAsync() = False Then
			Return New ServerReplyContext()
		End If
		If ParentCollection Is Nothing Then
			'Not called as part of a collection so load lookups
			LookupsLoaded = Await LoadLookupsAsync()

		End If

		' *** Must call base class first - to add lookups etc
		BeforeGetItem()

		Dim SR As ServerModelReplyContext(Of ExamBoardGradeModel) =  Await (New ExamBoardGradeProxy(UseMaster, False)).GetExamBoardGradeModelAsync(ID)

		' On a failed proxy call, model assignment, hooks and the Modified reset are skipped, and
		' the proxy's reply is returned.
		If SR.Success = False Then GoTo DoExit

		' A successful call with no model is turned into a failure with a not-found error that
		' names the ID.
		If SR.Model Is Nothing Then
			SR.ResultInformation = ""
			SR.Success = False
			SR.ErrorContext = New ErrorContext(String.Format("ExamBoardGrade with ID {0} not found", ID), "", "")
			Return SR.ToServerReplyContext()
		End If

		ItemModel = SR.Model
		Await LoadLinkedTablesAsync()
		Await AfterGetItemAsync()

		' Cleared after the hooks, so any property set during them does not leave the item marked
		' dirty.
		Modified = False
		
DoExit:

		Return SR.ToServerReplyContext
	End Function

	Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
		' No linked tables exist for this record, so an empty reply is returned.
		Return Await Task.FromResult(New ServerReplyContext())
	End Function

	Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

		Return Await Task.FromResult(New ServerReplyContext())
	End Function

#End Region

#Region "SaveDataAsync"

	Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

		' The before-update hook can stop the save by returning a failed reply.
		Dim SR As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync
		If SR.Success = False Then
			Return SR
		End If
		Dim proxy As New ExamBoardGradeProxy(UseMaster, False)

		' A failed update returns before the after-update hook runs and leaves Modified True.
		SR = Await proxy.UpdateExamBoardGradeModelAsync(ItemModel)
		If SR.Success = False Then Return SR
		SR = Await Me.AfterUpdateUserCodeAsync
		If SR.Success = False Then Return SR
		'OK so far so continue
		Modified = False
		' The sync push happens after Modified is cleared, and its outcome does not affect the
		' reply, which comes from the after-update hook.
		Await UpdateLKDataAsync(proxy)
		Return SR
	End Function

	Public Async Function UpdateLKDataAsync(ExamBoardGradeProxy As ExamBoardGradeProxy) As Task

		' An added or modified model is pushed as a copy built from the current property values,
		' and a deleted one is removed by key. Any other state pushes nothing.
		If ItemModel.WasAddedOrModified() Then
			Dim LKModel As New ExamBoardGradeModel With { 				.ExamBoardGrade = ExamBoardGrade, 				.ExamBoardGradeDsc = ExamBoardGradeDsc, 				.ExamBoard = ExamBoard, 				.Archive = Archive 				}
			Await ExamBoardGradeProxy.UpdateExamBoardGradeToSyncAsync(True, LKModel)			
		Else If ItemModel.WasDeleted() Then
			Await ExamBoardGradeProxy.DeleteExamBoardGradeToSyncAsync(True, ExamBoardGrade)

		End If
	End Function

#End Region

#Region "LoadLookupsAsync"

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

		' There are no lookups to fetch, so the item is simply flagged as loaded.
		LookupsLoaded = True
		Return Await Task.FromResult(True)

	End Function

#End Region

End Class
